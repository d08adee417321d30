Partial Class frmTarifasPerso
    Inherits braraZo.ctlFormRelleno

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTarifasPerso))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panMordor = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumericUpDown_1 = New System.Windows.Forms.NumericUpDown()
        Me.txtDatos_12 = New System.Windows.Forms.TextBox()
        Me.lblUnis_12 = New System.Windows.Forms.Label()
        Me.lblDatos_12 = New System.Windows.Forms.Label()
        Me.txtDatos_11 = New System.Windows.Forms.TextBox()
        Me.lblUnis_11 = New System.Windows.Forms.Label()
        Me.lblDatos_11 = New System.Windows.Forms.Label()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.lblUnis_0 = New System.Windows.Forms.Label()
        Me.lblDatos_0 = New System.Windows.Forms.Label()
        Me.panTopMordor = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.panTopMordorFlecha = New System.Windows.Forms.Panel()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.panTopBot = New System.Windows.Forms.Panel()
        Me.txtDatos_10 = New System.Windows.Forms.TextBox()
        Me.lblDatos_10 = New System.Windows.Forms.Label()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.panTopTop = New System.Windows.Forms.Panel()
        Me.btnCalendario = New System.Windows.Forms.Button()
        Me.btnAccion_4 = New System.Windows.Forms.Button()
        Me.btnAccion_3 = New System.Windows.Forms.Button()
        Me.btnAccion_2 = New System.Windows.Forms.Button()
        Me.btnAccion_1 = New System.Windows.Forms.Button()
        Me.panTopRig = New System.Windows.Forms.Panel()
        Me.chkDatos_4 = New System.Windows.Forms.CheckBox()
        Me.chkDatos_3 = New System.Windows.Forms.CheckBox()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.chkDatos_2 = New System.Windows.Forms.CheckBox()
        Me.chkDatos_1 = New System.Windows.Forms.CheckBox()
        Me.lblDatos_7 = New System.Windows.Forms.Label()
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox()
        Me.grp_2 = New System.Windows.Forms.GroupBox()
        Me.txtDatos_6 = New System.Windows.Forms.TextBox()
        Me.txtDatos_5 = New System.Windows.Forms.TextBox()
        Me.lblDatos_6 = New System.Windows.Forms.Label()
        Me.lblDatos_5 = New System.Windows.Forms.Label()
        Me.grp_1 = New System.Windows.Forms.GroupBox()
        Me.txtDatos_4 = New System.Windows.Forms.TextBox()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.lblDatos_4 = New System.Windows.Forms.Label()
        Me.lblDatos_3 = New System.Windows.Forms.Label()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.lblDatos_2 = New System.Windows.Forms.Label()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.lblDatos_1 = New System.Windows.Forms.Label()
        Me.panTopLef = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.cmdTl_0 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdTl_1 = New System.Windows.Forms.ToolStripButton()
        Me.cmdTl_2 = New System.Windows.Forms.ToolStripButton()
        Me.cmdTl_3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdTl_4 = New System.Windows.Forms.ToolStripButton()
        Me.cmdTl_5 = New System.Windows.Forms.ToolStripButton()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.panCenCoste = New System.Windows.Forms.Panel()
        Me.DataGridView_2 = New System.Windows.Forms.DataGridView()
        Me.panCenCosteRig = New System.Windows.Forms.Panel()
        Me.panCenCosteLef = New System.Windows.Forms.Panel()
        Me.panCenCosteTop = New System.Windows.Forms.Panel()
        Me.panTexto = New System.Windows.Forms.Panel()
        Me.txtTexto = New System.Windows.Forms.TextBox()
        Me.btnTextoSi = New System.Windows.Forms.Button()
        Me.lblRotulo_2 = New System.Windows.Forms.Label()
        Me.panCenCen = New System.Windows.Forms.Panel()
        Me.panCenCenPeri = New System.Windows.Forms.Panel()
        Me.DataGridView_4 = New System.Windows.Forms.DataGridView()
        Me.panCenCenPeriTop = New System.Windows.Forms.Panel()
        Me.lblRotulo_4 = New System.Windows.Forms.Label()
        Me.panCenCenPeriRig = New System.Windows.Forms.Panel()
        Me.panCenCenPeriLef = New System.Windows.Forms.Panel()
        Me.panCenCenTempo = New System.Windows.Forms.Panel()
        Me.DataGridView_3 = New System.Windows.Forms.DataGridView()
        Me.panCenCenTempoTop = New System.Windows.Forms.Panel()
        Me.lblRotulo_3 = New System.Windows.Forms.Label()
        Me.panCenCenTempoRig = New System.Windows.Forms.Panel()
        Me.panCenCenTempoLef = New System.Windows.Forms.Panel()
        Me.panCenReac = New System.Windows.Forms.Panel()
        Me.DataGridView_5 = New System.Windows.Forms.DataGridView()
        Me.panCenReacTop = New System.Windows.Forms.Panel()
        Me.lblRotulo_5 = New System.Windows.Forms.Label()
        Me.panCenReacRig = New System.Windows.Forms.Panel()
        Me.panCenReacLef = New System.Windows.Forms.Panel()
        Me.mnuPop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopInc_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopInc_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerExc_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerExc_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerExc_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.panTop.SuspendLayout()
        Me.panMordor.SuspendLayout()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTopMordor.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTopBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panTopTop.SuspendLayout()
        Me.panTopRig.SuspendLayout()
        Me.grp_2.SuspendLayout()
        Me.grp_1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.panCenCoste.SuspendLayout()
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCenCosteTop.SuspendLayout()
        Me.panTexto.SuspendLayout()
        Me.panCenCen.SuspendLayout()
        Me.panCenCenPeri.SuspendLayout()
        CType(Me.DataGridView_4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCenCenPeriTop.SuspendLayout()
        Me.panCenCenTempo.SuspendLayout()
        CType(Me.DataGridView_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCenCenTempoTop.SuspendLayout()
        Me.panCenReac.SuspendLayout()
        CType(Me.DataGridView_5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCenReacTop.SuspendLayout()
        Me.mnuPop.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        Me.panTop.Controls.Add(Me.panMordor)
        Me.panTop.Controls.Add(Me.DataGridView_1)
        Me.panTop.Controls.Add(Me.panTopBot)
        Me.panTop.Controls.Add(Me.picAceptar)
        Me.panTop.Controls.Add(Me.panTopTop)
        Me.panTop.Controls.Add(Me.panTopRig)
        Me.panTop.Controls.Add(Me.panTopLef)
        Me.panTop.Controls.Add(Me.ToolStrip1)
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
        '
        'panMordor
        '
        resources.ApplyResources(Me.panMordor, "panMordor")
        Me.panMordor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panMordor.Controls.Add(Me.Label1)
        Me.panMordor.Controls.Add(Me.NumericUpDown_1)
        Me.panMordor.Controls.Add(Me.txtDatos_12)
        Me.panMordor.Controls.Add(Me.lblUnis_12)
        Me.panMordor.Controls.Add(Me.lblDatos_12)
        Me.panMordor.Controls.Add(Me.txtDatos_11)
        Me.panMordor.Controls.Add(Me.lblUnis_11)
        Me.panMordor.Controls.Add(Me.lblDatos_11)
        Me.panMordor.Controls.Add(Me.txtDatos_0)
        Me.panMordor.Controls.Add(Me.lblUnis_0)
        Me.panMordor.Controls.Add(Me.lblDatos_0)
        Me.panMordor.Controls.Add(Me.panTopMordor)
        Me.panMordor.Name = "panMordor"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'NumericUpDown_1
        '
        resources.ApplyResources(Me.NumericUpDown_1, "NumericUpDown_1")
        Me.NumericUpDown_1.Name = "NumericUpDown_1"
        '
        'txtDatos_12
        '
        resources.ApplyResources(Me.txtDatos_12, "txtDatos_12")
        Me.txtDatos_12.Name = "txtDatos_12"
        '
        'lblUnis_12
        '
        resources.ApplyResources(Me.lblUnis_12, "lblUnis_12")
        Me.lblUnis_12.Name = "lblUnis_12"
        '
        'lblDatos_12
        '
        resources.ApplyResources(Me.lblDatos_12, "lblDatos_12")
        Me.lblDatos_12.Name = "lblDatos_12"
        '
        'txtDatos_11
        '
        resources.ApplyResources(Me.txtDatos_11, "txtDatos_11")
        Me.txtDatos_11.Name = "txtDatos_11"
        '
        'lblUnis_11
        '
        resources.ApplyResources(Me.lblUnis_11, "lblUnis_11")
        Me.lblUnis_11.Name = "lblUnis_11"
        '
        'lblDatos_11
        '
        resources.ApplyResources(Me.lblDatos_11, "lblDatos_11")
        Me.lblDatos_11.Name = "lblDatos_11"
        '
        'txtDatos_0
        '
        resources.ApplyResources(Me.txtDatos_0, "txtDatos_0")
        Me.txtDatos_0.Name = "txtDatos_0"
        '
        'lblUnis_0
        '
        resources.ApplyResources(Me.lblUnis_0, "lblUnis_0")
        Me.lblUnis_0.Name = "lblUnis_0"
        '
        'lblDatos_0
        '
        resources.ApplyResources(Me.lblDatos_0, "lblDatos_0")
        Me.lblDatos_0.Name = "lblDatos_0"
        '
        'panTopMordor
        '
        Me.panTopMordor.Controls.Add(Me.Label3)
        Me.panTopMordor.Controls.Add(Me.panTopMordorFlecha)
        resources.ApplyResources(Me.panTopMordor, "panTopMordor")
        Me.panTopMordor.Name = "panTopMordor"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'panTopMordorFlecha
        '
        Me.panTopMordorFlecha.BackgroundImage = Global.belroNor.My.Resources.Resources._24_arrow_down_blue
        resources.ApplyResources(Me.panTopMordorFlecha, "panTopMordorFlecha")
        Me.panTopMordorFlecha.Name = "panTopMordorFlecha"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'panTopBot
        '
        Me.panTopBot.Controls.Add(Me.txtDatos_10)
        Me.panTopBot.Controls.Add(Me.lblDatos_10)
        resources.ApplyResources(Me.panTopBot, "panTopBot")
        Me.panTopBot.Name = "panTopBot"
        '
        'txtDatos_10
        '
        resources.ApplyResources(Me.txtDatos_10, "txtDatos_10")
        Me.txtDatos_10.Name = "txtDatos_10"
        '
        'lblDatos_10
        '
        resources.ApplyResources(Me.lblDatos_10, "lblDatos_10")
        Me.lblDatos_10.Name = "lblDatos_10"
        '
        'picAceptar
        '
        resources.ApplyResources(Me.picAceptar, "picAceptar")
        Me.picAceptar.BackColor = System.Drawing.Color.Transparent
        Me.picAceptar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picAceptar.Controls.Add(Me.Panel1)
        Me.picAceptar.Controls.Add(Me.BAceptar_1)
        Me.picAceptar.Controls.Add(Me.bbb)
        Me.picAceptar.Controls.Add(Me.BAceptar_0)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.TabStop = True
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'BAceptar_1
        '
        Me.BAceptar_1.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.BAceptar_1, "BAceptar_1")
        Me.BAceptar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_1.Name = "BAceptar_1"
        Me.BAceptar_1.UseVisualStyleBackColor = False
        '
        'bbb
        '
        Me.bbb.BackColor = System.Drawing.Color.Transparent
        Me.bbb.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.bbb, "bbb")
        Me.bbb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bbb.Name = "bbb"
        Me.bbb.TabStop = False
        Me.bbb.UseVisualStyleBackColor = False
        '
        'BAceptar_0
        '
        Me.BAceptar_0.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_0.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.BAceptar_0, "BAceptar_0")
        Me.BAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_0.Name = "BAceptar_0"
        Me.BAceptar_0.UseVisualStyleBackColor = False
        '
        'panTopTop
        '
        Me.panTopTop.Controls.Add(Me.btnCalendario)
        Me.panTopTop.Controls.Add(Me.btnAccion_4)
        Me.panTopTop.Controls.Add(Me.btnAccion_3)
        Me.panTopTop.Controls.Add(Me.btnAccion_2)
        Me.panTopTop.Controls.Add(Me.btnAccion_1)
        resources.ApplyResources(Me.panTopTop, "panTopTop")
        Me.panTopTop.Name = "panTopTop"
        '
        'btnCalendario
        '
        Me.btnCalendario.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnCalendario, "btnCalendario")
        Me.btnCalendario.Name = "btnCalendario"
        Me.btnCalendario.UseVisualStyleBackColor = False
        '
        'btnAccion_4
        '
        Me.btnAccion_4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_4, "btnAccion_4")
        Me.btnAccion_4.Name = "btnAccion_4"
        Me.btnAccion_4.UseVisualStyleBackColor = False
        '
        'btnAccion_3
        '
        Me.btnAccion_3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_3, "btnAccion_3")
        Me.btnAccion_3.Name = "btnAccion_3"
        Me.btnAccion_3.UseVisualStyleBackColor = False
        '
        'btnAccion_2
        '
        Me.btnAccion_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_2, "btnAccion_2")
        Me.btnAccion_2.Name = "btnAccion_2"
        Me.btnAccion_2.UseVisualStyleBackColor = False
        '
        'btnAccion_1
        '
        Me.btnAccion_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_1, "btnAccion_1")
        Me.btnAccion_1.Name = "btnAccion_1"
        Me.btnAccion_1.UseVisualStyleBackColor = False
        '
        'panTopRig
        '
        Me.panTopRig.BackColor = System.Drawing.Color.Transparent
        Me.panTopRig.Controls.Add(Me.chkDatos_4)
        Me.panTopRig.Controls.Add(Me.chkDatos_3)
        Me.panTopRig.Controls.Add(Me.lblRotulo_1)
        Me.panTopRig.Controls.Add(Me.chkDatos_2)
        Me.panTopRig.Controls.Add(Me.chkDatos_1)
        Me.panTopRig.Controls.Add(Me.lblDatos_7)
        Me.panTopRig.Controls.Add(Me.cmbDatos_1)
        Me.panTopRig.Controls.Add(Me.grp_2)
        Me.panTopRig.Controls.Add(Me.grp_1)
        Me.panTopRig.Controls.Add(Me.txtDatos_2)
        Me.panTopRig.Controls.Add(Me.lblDatos_2)
        Me.panTopRig.Controls.Add(Me.txtDatos_1)
        Me.panTopRig.Controls.Add(Me.lblDatos_1)
        resources.ApplyResources(Me.panTopRig, "panTopRig")
        Me.panTopRig.Name = "panTopRig"
        '
        'chkDatos_4
        '
        resources.ApplyResources(Me.chkDatos_4, "chkDatos_4")
        Me.chkDatos_4.Name = "chkDatos_4"
        Me.chkDatos_4.UseVisualStyleBackColor = True
        '
        'chkDatos_3
        '
        resources.ApplyResources(Me.chkDatos_3, "chkDatos_3")
        Me.chkDatos_3.Name = "chkDatos_3"
        Me.chkDatos_3.UseVisualStyleBackColor = True
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.ForeColor = System.Drawing.Color.Maroon
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'chkDatos_2
        '
        resources.ApplyResources(Me.chkDatos_2, "chkDatos_2")
        Me.chkDatos_2.Name = "chkDatos_2"
        Me.chkDatos_2.UseVisualStyleBackColor = True
        '
        'chkDatos_1
        '
        resources.ApplyResources(Me.chkDatos_1, "chkDatos_1")
        Me.chkDatos_1.Name = "chkDatos_1"
        Me.chkDatos_1.UseVisualStyleBackColor = True
        '
        'lblDatos_7
        '
        resources.ApplyResources(Me.lblDatos_7, "lblDatos_7")
        Me.lblDatos_7.Name = "lblDatos_7"
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatos_1.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDatos_1, "cmbDatos_1")
        Me.cmbDatos_1.Name = "cmbDatos_1"
        '
        'grp_2
        '
        Me.grp_2.Controls.Add(Me.txtDatos_6)
        Me.grp_2.Controls.Add(Me.txtDatos_5)
        Me.grp_2.Controls.Add(Me.lblDatos_6)
        Me.grp_2.Controls.Add(Me.lblDatos_5)
        resources.ApplyResources(Me.grp_2, "grp_2")
        Me.grp_2.Name = "grp_2"
        Me.grp_2.TabStop = False
        '
        'txtDatos_6
        '
        resources.ApplyResources(Me.txtDatos_6, "txtDatos_6")
        Me.txtDatos_6.Name = "txtDatos_6"
        '
        'txtDatos_5
        '
        resources.ApplyResources(Me.txtDatos_5, "txtDatos_5")
        Me.txtDatos_5.Name = "txtDatos_5"
        '
        'lblDatos_6
        '
        resources.ApplyResources(Me.lblDatos_6, "lblDatos_6")
        Me.lblDatos_6.Name = "lblDatos_6"
        '
        'lblDatos_5
        '
        resources.ApplyResources(Me.lblDatos_5, "lblDatos_5")
        Me.lblDatos_5.Name = "lblDatos_5"
        '
        'grp_1
        '
        Me.grp_1.Controls.Add(Me.txtDatos_4)
        Me.grp_1.Controls.Add(Me.txtDatos_3)
        Me.grp_1.Controls.Add(Me.lblDatos_4)
        Me.grp_1.Controls.Add(Me.lblDatos_3)
        resources.ApplyResources(Me.grp_1, "grp_1")
        Me.grp_1.Name = "grp_1"
        Me.grp_1.TabStop = False
        '
        'txtDatos_4
        '
        resources.ApplyResources(Me.txtDatos_4, "txtDatos_4")
        Me.txtDatos_4.Name = "txtDatos_4"
        '
        'txtDatos_3
        '
        resources.ApplyResources(Me.txtDatos_3, "txtDatos_3")
        Me.txtDatos_3.Name = "txtDatos_3"
        '
        'lblDatos_4
        '
        resources.ApplyResources(Me.lblDatos_4, "lblDatos_4")
        Me.lblDatos_4.Name = "lblDatos_4"
        '
        'lblDatos_3
        '
        resources.ApplyResources(Me.lblDatos_3, "lblDatos_3")
        Me.lblDatos_3.Name = "lblDatos_3"
        '
        'txtDatos_2
        '
        resources.ApplyResources(Me.txtDatos_2, "txtDatos_2")
        Me.txtDatos_2.Name = "txtDatos_2"
        '
        'lblDatos_2
        '
        resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
        Me.lblDatos_2.Name = "lblDatos_2"
        '
        'txtDatos_1
        '
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'lblDatos_1
        '
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'panTopLef
        '
        Me.panTopLef.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panTopLef, "panTopLef")
        Me.panTopLef.Name = "panTopLef"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdTl_0, Me.ToolStripSeparator1, Me.cmdTl_1, Me.cmdTl_2, Me.cmdTl_3, Me.ToolStripSeparator2, Me.cmdTl_4, Me.cmdTl_5})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'cmdTl_0
        '
        Me.cmdTl_0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdTl_0, "cmdTl_0")
        Me.cmdTl_0.Name = "cmdTl_0"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'cmdTl_1
        '
        Me.cmdTl_1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdTl_1, "cmdTl_1")
        Me.cmdTl_1.Name = "cmdTl_1"
        '
        'cmdTl_2
        '
        Me.cmdTl_2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdTl_2, "cmdTl_2")
        Me.cmdTl_2.Name = "cmdTl_2"
        '
        'cmdTl_3
        '
        Me.cmdTl_3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdTl_3, "cmdTl_3")
        Me.cmdTl_3.Name = "cmdTl_3"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'cmdTl_4
        '
        Me.cmdTl_4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdTl_4, "cmdTl_4")
        Me.cmdTl_4.Name = "cmdTl_4"
        '
        'cmdTl_5
        '
        Me.cmdTl_5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdTl_5, "cmdTl_5")
        Me.cmdTl_5.Name = "cmdTl_5"
        '
        'panBot
        '
        Me.panBot.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panBot, "panBot")
        Me.panBot.Name = "panBot"
        '
        'panLef
        '
        Me.panLef.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panLef, "panLef")
        Me.panLef.Name = "panLef"
        '
        'panRig
        '
        Me.panRig.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panRig, "panRig")
        Me.panRig.Name = "panRig"
        '
        'panCen
        '
        Me.panCen.BackColor = System.Drawing.Color.Transparent
        Me.panCen.Controls.Add(Me.panCenCoste)
        Me.panCen.Controls.Add(Me.panCenCen)
        Me.panCen.Controls.Add(Me.panCenReac)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'panCenCoste
        '
        Me.panCenCoste.Controls.Add(Me.DataGridView_2)
        Me.panCenCoste.Controls.Add(Me.panCenCosteRig)
        Me.panCenCoste.Controls.Add(Me.panCenCosteLef)
        Me.panCenCoste.Controls.Add(Me.panCenCosteTop)
        resources.ApplyResources(Me.panCenCoste, "panCenCoste")
        Me.panCenCoste.Name = "panCenCoste"
        '
        'DataGridView_2
        '
        Me.DataGridView_2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_2, "DataGridView_2")
        Me.DataGridView_2.Name = "DataGridView_2"
        '
        'panCenCosteRig
        '
        Me.panCenCosteRig.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panCenCosteRig, "panCenCosteRig")
        Me.panCenCosteRig.Name = "panCenCosteRig"
        '
        'panCenCosteLef
        '
        Me.panCenCosteLef.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panCenCosteLef, "panCenCosteLef")
        Me.panCenCosteLef.Name = "panCenCosteLef"
        '
        'panCenCosteTop
        '
        Me.panCenCosteTop.Controls.Add(Me.panTexto)
        Me.panCenCosteTop.Controls.Add(Me.lblRotulo_2)
        resources.ApplyResources(Me.panCenCosteTop, "panCenCosteTop")
        Me.panCenCosteTop.Name = "panCenCosteTop"
        '
        'panTexto
        '
        Me.panTexto.Controls.Add(Me.txtTexto)
        Me.panTexto.Controls.Add(Me.btnTextoSi)
        resources.ApplyResources(Me.panTexto, "panTexto")
        Me.panTexto.Name = "panTexto"
        '
        'txtTexto
        '
        resources.ApplyResources(Me.txtTexto, "txtTexto")
        Me.txtTexto.Name = "txtTexto"
        '
        'btnTextoSi
        '
        resources.ApplyResources(Me.btnTextoSi, "btnTextoSi")
        Me.btnTextoSi.Name = "btnTextoSi"
        Me.btnTextoSi.UseVisualStyleBackColor = True
        '
        'lblRotulo_2
        '
        resources.ApplyResources(Me.lblRotulo_2, "lblRotulo_2")
        Me.lblRotulo_2.ForeColor = System.Drawing.Color.Maroon
        Me.lblRotulo_2.Name = "lblRotulo_2"
        '
        'panCenCen
        '
        Me.panCenCen.Controls.Add(Me.panCenCenPeri)
        Me.panCenCen.Controls.Add(Me.panCenCenTempo)
        resources.ApplyResources(Me.panCenCen, "panCenCen")
        Me.panCenCen.Name = "panCenCen"
        '
        'panCenCenPeri
        '
        Me.panCenCenPeri.Controls.Add(Me.DataGridView_4)
        Me.panCenCenPeri.Controls.Add(Me.panCenCenPeriTop)
        Me.panCenCenPeri.Controls.Add(Me.panCenCenPeriRig)
        Me.panCenCenPeri.Controls.Add(Me.panCenCenPeriLef)
        resources.ApplyResources(Me.panCenCenPeri, "panCenCenPeri")
        Me.panCenCenPeri.Name = "panCenCenPeri"
        '
        'DataGridView_4
        '
        Me.DataGridView_4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_4, "DataGridView_4")
        Me.DataGridView_4.Name = "DataGridView_4"
        '
        'panCenCenPeriTop
        '
        Me.panCenCenPeriTop.Controls.Add(Me.lblRotulo_4)
        resources.ApplyResources(Me.panCenCenPeriTop, "panCenCenPeriTop")
        Me.panCenCenPeriTop.Name = "panCenCenPeriTop"
        '
        'lblRotulo_4
        '
        resources.ApplyResources(Me.lblRotulo_4, "lblRotulo_4")
        Me.lblRotulo_4.ForeColor = System.Drawing.Color.Maroon
        Me.lblRotulo_4.Name = "lblRotulo_4"
        '
        'panCenCenPeriRig
        '
        Me.panCenCenPeriRig.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panCenCenPeriRig, "panCenCenPeriRig")
        Me.panCenCenPeriRig.Name = "panCenCenPeriRig"
        '
        'panCenCenPeriLef
        '
        Me.panCenCenPeriLef.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panCenCenPeriLef, "panCenCenPeriLef")
        Me.panCenCenPeriLef.Name = "panCenCenPeriLef"
        '
        'panCenCenTempo
        '
        Me.panCenCenTempo.Controls.Add(Me.DataGridView_3)
        Me.panCenCenTempo.Controls.Add(Me.panCenCenTempoTop)
        Me.panCenCenTempo.Controls.Add(Me.panCenCenTempoRig)
        Me.panCenCenTempo.Controls.Add(Me.panCenCenTempoLef)
        resources.ApplyResources(Me.panCenCenTempo, "panCenCenTempo")
        Me.panCenCenTempo.Name = "panCenCenTempo"
        '
        'DataGridView_3
        '
        Me.DataGridView_3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_3, "DataGridView_3")
        Me.DataGridView_3.Name = "DataGridView_3"
        '
        'panCenCenTempoTop
        '
        Me.panCenCenTempoTop.Controls.Add(Me.lblRotulo_3)
        resources.ApplyResources(Me.panCenCenTempoTop, "panCenCenTempoTop")
        Me.panCenCenTempoTop.Name = "panCenCenTempoTop"
        '
        'lblRotulo_3
        '
        resources.ApplyResources(Me.lblRotulo_3, "lblRotulo_3")
        Me.lblRotulo_3.ForeColor = System.Drawing.Color.Maroon
        Me.lblRotulo_3.Name = "lblRotulo_3"
        '
        'panCenCenTempoRig
        '
        Me.panCenCenTempoRig.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panCenCenTempoRig, "panCenCenTempoRig")
        Me.panCenCenTempoRig.Name = "panCenCenTempoRig"
        '
        'panCenCenTempoLef
        '
        Me.panCenCenTempoLef.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panCenCenTempoLef, "panCenCenTempoLef")
        Me.panCenCenTempoLef.Name = "panCenCenTempoLef"
        '
        'panCenReac
        '
        Me.panCenReac.Controls.Add(Me.DataGridView_5)
        Me.panCenReac.Controls.Add(Me.panCenReacTop)
        Me.panCenReac.Controls.Add(Me.panCenReacRig)
        Me.panCenReac.Controls.Add(Me.panCenReacLef)
        resources.ApplyResources(Me.panCenReac, "panCenReac")
        Me.panCenReac.Name = "panCenReac"
        '
        'DataGridView_5
        '
        Me.DataGridView_5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_5, "DataGridView_5")
        Me.DataGridView_5.Name = "DataGridView_5"
        '
        'panCenReacTop
        '
        Me.panCenReacTop.Controls.Add(Me.lblRotulo_5)
        resources.ApplyResources(Me.panCenReacTop, "panCenReacTop")
        Me.panCenReacTop.Name = "panCenReacTop"
        '
        'lblRotulo_5
        '
        resources.ApplyResources(Me.lblRotulo_5, "lblRotulo_5")
        Me.lblRotulo_5.ForeColor = System.Drawing.Color.Maroon
        Me.lblRotulo_5.Name = "lblRotulo_5"
        '
        'panCenReacRig
        '
        Me.panCenReacRig.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panCenReacRig, "panCenReacRig")
        Me.panCenReacRig.Name = "panCenReacRig"
        '
        'panCenReacLef
        '
        Me.panCenReacLef.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panCenReacLef, "panCenReacLef")
        Me.panCenReacLef.Name = "panCenReacLef"
        '
        'mnuPop
        '
        Me.mnuPop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopInc_0, Me.mnuPopInc_1, Me.ToolStripSeparator3, Me.mnuHerExc_0, Me.mnuHerExc_1, Me.mnuHerExc_2})
        Me.mnuPop.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.mnuPop, "mnuPop")
        '
        'mnuPopInc_0
        '
        Me.mnuPopInc_0.Name = "mnuPopInc_0"
        resources.ApplyResources(Me.mnuPopInc_0, "mnuPopInc_0")
        '
        'mnuPopInc_1
        '
        Me.mnuPopInc_1.Name = "mnuPopInc_1"
        resources.ApplyResources(Me.mnuPopInc_1, "mnuPopInc_1")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'mnuHerExc_0
        '
        resources.ApplyResources(Me.mnuHerExc_0, "mnuHerExc_0")
        Me.mnuHerExc_0.Name = "mnuHerExc_0"
        '
        'mnuHerExc_1
        '
        resources.ApplyResources(Me.mnuHerExc_1, "mnuHerExc_1")
        Me.mnuHerExc_1.Name = "mnuHerExc_1"
        '
        'mnuHerExc_2
        '
        resources.ApplyResources(Me.mnuHerExc_2, "mnuHerExc_2")
        Me.mnuHerExc_2.Name = "mnuHerExc_2"
        '
        'frmTarifasPerso
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.panCen)
        Me.Controls.Add(Me.panRig)
        Me.Controls.Add(Me.panLef)
        Me.Controls.Add(Me.panBot)
        Me.Controls.Add(Me.panTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MinimizeBox = False
        Me.Name = "frmTarifasPerso"
        Me.ShowInTaskbar = False
        Me.panTop.ResumeLayout(False)
        Me.panTop.PerformLayout()
        Me.panMordor.ResumeLayout(False)
        Me.panMordor.PerformLayout()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTopMordor.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTopBot.ResumeLayout(False)
        Me.panTopBot.PerformLayout()
        Me.picAceptar.ResumeLayout(False)
        Me.panTopTop.ResumeLayout(False)
        Me.panTopRig.ResumeLayout(False)
        Me.panTopRig.PerformLayout()
        Me.grp_2.ResumeLayout(False)
        Me.grp_2.PerformLayout()
        Me.grp_1.ResumeLayout(False)
        Me.grp_1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.panCen.ResumeLayout(False)
        Me.panCenCoste.ResumeLayout(False)
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCenCosteTop.ResumeLayout(False)
        Me.panCenCosteTop.PerformLayout()
        Me.panTexto.ResumeLayout(False)
        Me.panTexto.PerformLayout()
        Me.panCenCen.ResumeLayout(False)
        Me.panCenCenPeri.ResumeLayout(False)
        CType(Me.DataGridView_4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCenCenPeriTop.ResumeLayout(False)
        Me.panCenCenPeriTop.PerformLayout()
        Me.panCenCenTempo.ResumeLayout(False)
        CType(Me.DataGridView_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCenCenTempoTop.ResumeLayout(False)
        Me.panCenCenTempoTop.PerformLayout()
        Me.panCenReac.ResumeLayout(False)
        CType(Me.DataGridView_5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCenReacTop.ResumeLayout(False)
        Me.panCenReacTop.PerformLayout()
        Me.mnuPop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
