<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVistaSimple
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVistaSimple))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuVis = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVisPro = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuVisMete_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuVisEdi_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVisEdi_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVisEdi_3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuVisEdi_4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuVisExp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVisFin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVisSal_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVisSal_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTemGua = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTemPro = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTemLeySiNo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTemTab = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTemSQL = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTemMov_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTemMov_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTemMov_3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTemMov_4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVerAux_5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuVerAux_6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopModPro = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopModPro_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopModPro_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.picEstado = New System.Windows.Forms.Panel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.picPanel_4 = New System.Windows.Forms.Panel
        Me.picPanel_3 = New System.Windows.Forms.Panel
        Me.picPanel_2 = New System.Windows.Forms.Panel
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.picPanel_1 = New System.Windows.Forms.Panel
        Me.picPanel_0 = New System.Windows.Forms.Panel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picFondo_0 = New System.Windows.Forms.Panel
        Me.picLeyenda = New System.Windows.Forms.Panel
        Me.imgCapas_0 = New System.Windows.Forms.PictureBox
        Me.picResalte = New System.Windows.Forms.Panel
        Me.chkCapas_0 = New System.Windows.Forms.CheckBox
        Me.imgSplitter = New System.Windows.Forms.Panel
        Me.imgSp_D = New System.Windows.Forms.Panel
        Me.imgSp_I = New System.Windows.Forms.Panel
        Me.picSplitter = New System.Windows.Forms.Panel
        Me.picSp_D = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.pan_FondoMapa = New System.Windows.Forms.Panel
        Me.picMapa = New System.Windows.Forms.PictureBox
        Me.pan_izda = New System.Windows.Forms.Panel
        Me.pan_abajo = New System.Windows.Forms.Panel
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.cmdBoton_0 = New System.Windows.Forms.ToolStripButton
        Me.cmdBoton_1 = New System.Windows.Forms.ToolStripButton
        Me.cmdBoton_2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.optBoton_0 = New System.Windows.Forms.ToolStripButton
        Me.optBoton_3 = New System.Windows.Forms.ToolStripButton
        Me.optBoton_4 = New System.Windows.Forms.ToolStripButton
        Me.optBoton_1 = New System.Windows.Forms.ToolStripButton
        Me.optBoton_2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdBoton_31 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdBoton_11 = New System.Windows.Forms.ToolStripButton
        Me.cmdBoton_12 = New System.Windows.Forms.ToolStripButton
        Me.cmdBoton_14 = New System.Windows.Forms.ToolStripButton
        Me.cmdBoton_15 = New System.Windows.Forms.ToolStripButton
        Me.MenuStrip1.SuspendLayout()
        Me.picEstado.SuspendLayout()
        Me.picPanel_2.SuspendLayout()
        Me.picFondo_0.SuspendLayout()
        Me.picLeyenda.SuspendLayout()
        CType(Me.imgCapas_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.imgSplitter.SuspendLayout()
        Me.picSplitter.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pan_FondoMapa.SuspendLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVis, Me.mnuTem, Me.mnuVer, Me.mnuPop})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuVis
        '
        Me.mnuVis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVisPro, Me.ToolStripSeparator2, Me.mnuVisMete_1, Me.ToolStripSeparator4, Me.mnuVisEdi_1, Me.mnuVisEdi_2, Me.mnuVisEdi_3, Me.ToolStripSeparator5, Me.mnuVisEdi_4, Me.ToolStripSeparator1, Me.mnuVisExp, Me.mnuVisFin, Me.mnuVisSal_1, Me.mnuVisSal_2})
        Me.mnuVis.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuVis.MergeIndex = 3
        Me.mnuVis.Name = "mnuVis"
        resources.ApplyResources(Me.mnuVis, "mnuVis")
        '
        'mnuVisPro
        '
        Me.mnuVisPro.Name = "mnuVisPro"
        resources.ApplyResources(Me.mnuVisPro, "mnuVisPro")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'mnuVisMete_1
        '
        Me.mnuVisMete_1.Name = "mnuVisMete_1"
        resources.ApplyResources(Me.mnuVisMete_1, "mnuVisMete_1")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'mnuVisEdi_1
        '
        Me.mnuVisEdi_1.Name = "mnuVisEdi_1"
        resources.ApplyResources(Me.mnuVisEdi_1, "mnuVisEdi_1")
        '
        'mnuVisEdi_2
        '
        Me.mnuVisEdi_2.Name = "mnuVisEdi_2"
        resources.ApplyResources(Me.mnuVisEdi_2, "mnuVisEdi_2")
        '
        'mnuVisEdi_3
        '
        Me.mnuVisEdi_3.Name = "mnuVisEdi_3"
        resources.ApplyResources(Me.mnuVisEdi_3, "mnuVisEdi_3")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'mnuVisEdi_4
        '
        Me.mnuVisEdi_4.Name = "mnuVisEdi_4"
        resources.ApplyResources(Me.mnuVisEdi_4, "mnuVisEdi_4")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuVisExp
        '
        resources.ApplyResources(Me.mnuVisExp, "mnuVisExp")
        Me.mnuVisExp.Name = "mnuVisExp"
        '
        'mnuVisFin
        '
        resources.ApplyResources(Me.mnuVisFin, "mnuVisFin")
        Me.mnuVisFin.Name = "mnuVisFin"
        '
        'mnuVisSal_1
        '
        resources.ApplyResources(Me.mnuVisSal_1, "mnuVisSal_1")
        Me.mnuVisSal_1.Name = "mnuVisSal_1"
        '
        'mnuVisSal_2
        '
        resources.ApplyResources(Me.mnuVisSal_2, "mnuVisSal_2")
        Me.mnuVisSal_2.Name = "mnuVisSal_2"
        '
        'mnuTem
        '
        Me.mnuTem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTemGua, Me.mnuTemPro, Me.mnuTemLeySiNo, Me.ToolStripSeparator17, Me.mnuTemTab, Me.mnuTemSQL, Me.ToolStripSeparator18, Me.mnuTemMov_1, Me.mnuTemMov_2, Me.mnuTemMov_3, Me.mnuTemMov_4})
        Me.mnuTem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuTem.MergeIndex = 4
        Me.mnuTem.Name = "mnuTem"
        resources.ApplyResources(Me.mnuTem, "mnuTem")
        '
        'mnuTemGua
        '
        Me.mnuTemGua.Name = "mnuTemGua"
        resources.ApplyResources(Me.mnuTemGua, "mnuTemGua")
        '
        'mnuTemPro
        '
        Me.mnuTemPro.Name = "mnuTemPro"
        resources.ApplyResources(Me.mnuTemPro, "mnuTemPro")
        '
        'mnuTemLeySiNo
        '
        Me.mnuTemLeySiNo.Name = "mnuTemLeySiNo"
        resources.ApplyResources(Me.mnuTemLeySiNo, "mnuTemLeySiNo")
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'mnuTemTab
        '
        Me.mnuTemTab.Name = "mnuTemTab"
        resources.ApplyResources(Me.mnuTemTab, "mnuTemTab")
        '
        'mnuTemSQL
        '
        Me.mnuTemSQL.Name = "mnuTemSQL"
        resources.ApplyResources(Me.mnuTemSQL, "mnuTemSQL")
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        '
        'mnuTemMov_1
        '
        Me.mnuTemMov_1.Name = "mnuTemMov_1"
        resources.ApplyResources(Me.mnuTemMov_1, "mnuTemMov_1")
        '
        'mnuTemMov_2
        '
        Me.mnuTemMov_2.Name = "mnuTemMov_2"
        resources.ApplyResources(Me.mnuTemMov_2, "mnuTemMov_2")
        '
        'mnuTemMov_3
        '
        Me.mnuTemMov_3.Name = "mnuTemMov_3"
        resources.ApplyResources(Me.mnuTemMov_3, "mnuTemMov_3")
        '
        'mnuTemMov_4
        '
        Me.mnuTemMov_4.Name = "mnuTemMov_4"
        resources.ApplyResources(Me.mnuTemMov_4, "mnuTemMov_4")
        '
        'mnuVer
        '
        Me.mnuVer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVerAux_5, Me.mnuVerAux_6})
        Me.mnuVer.Name = "mnuVer"
        resources.ApplyResources(Me.mnuVer, "mnuVer")
        '
        'mnuVerAux_5
        '
        Me.mnuVerAux_5.Name = "mnuVerAux_5"
        resources.ApplyResources(Me.mnuVerAux_5, "mnuVerAux_5")
        '
        'mnuVerAux_6
        '
        Me.mnuVerAux_6.Name = "mnuVerAux_6"
        resources.ApplyResources(Me.mnuVerAux_6, "mnuVerAux_6")
        '
        'mnuPop
        '
        Me.mnuPop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopModPro})
        Me.mnuPop.Name = "mnuPop"
        resources.ApplyResources(Me.mnuPop, "mnuPop")
        '
        'mnuPopModPro
        '
        Me.mnuPopModPro.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopModPro_1, Me.mnuPopModPro_2})
        Me.mnuPopModPro.Name = "mnuPopModPro"
        resources.ApplyResources(Me.mnuPopModPro, "mnuPopModPro")
        '
        'mnuPopModPro_1
        '
        Me.mnuPopModPro_1.Name = "mnuPopModPro_1"
        resources.ApplyResources(Me.mnuPopModPro_1, "mnuPopModPro_1")
        '
        'mnuPopModPro_2
        '
        Me.mnuPopModPro_2.Name = "mnuPopModPro_2"
        resources.ApplyResources(Me.mnuPopModPro_2, "mnuPopModPro_2")
        '
        'picEstado
        '
        Me.picEstado.BackColor = System.Drawing.SystemColors.Control
        Me.picEstado.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picEstado.Controls.Add(Me.TextBox1)
        Me.picEstado.Controls.Add(Me.picPanel_4)
        Me.picEstado.Controls.Add(Me.picPanel_3)
        Me.picEstado.Controls.Add(Me.picPanel_2)
        Me.picEstado.Controls.Add(Me.picPanel_1)
        Me.picEstado.Controls.Add(Me.picPanel_0)
        Me.picEstado.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picEstado, "picEstado")
        Me.picEstado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picEstado.Name = "picEstado"
        Me.picEstado.TabStop = True
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'picPanel_4
        '
        Me.picPanel_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picPanel_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPanel_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.picPanel_4, "picPanel_4")
        Me.picPanel_4.Name = "picPanel_4"
        Me.picPanel_4.TabStop = True
        '
        'picPanel_3
        '
        Me.picPanel_3.BackColor = System.Drawing.SystemColors.Control
        Me.picPanel_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPanel_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.picPanel_3, "picPanel_3")
        Me.picPanel_3.Name = "picPanel_3"
        Me.picPanel_3.TabStop = True
        '
        'picPanel_2
        '
        Me.picPanel_2.BackColor = System.Drawing.SystemColors.Control
        Me.picPanel_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel_2.Controls.Add(Me.TextBox3)
        Me.picPanel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPanel_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.picPanel_2, "picPanel_2")
        Me.picPanel_2.Name = "picPanel_2"
        Me.picPanel_2.TabStop = True
        '
        'TextBox3
        '
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.Name = "TextBox3"
        '
        'picPanel_1
        '
        Me.picPanel_1.BackColor = System.Drawing.SystemColors.Control
        Me.picPanel_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPanel_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.picPanel_1, "picPanel_1")
        Me.picPanel_1.Name = "picPanel_1"
        Me.picPanel_1.TabStop = True
        '
        'picPanel_0
        '
        Me.picPanel_0.BackColor = System.Drawing.SystemColors.Control
        Me.picPanel_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPanel_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.picPanel_0, "picPanel_0")
        Me.picPanel_0.Name = "picPanel_0"
        Me.picPanel_0.TabStop = True
        '
        'picFondo_0
        '
        Me.picFondo_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.picFondo_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picFondo_0.Controls.Add(Me.picLeyenda)
        Me.picFondo_0.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picFondo_0, "picFondo_0")
        Me.picFondo_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picFondo_0.Name = "picFondo_0"
        Me.picFondo_0.TabStop = True
        '
        'picLeyenda
        '
        Me.picLeyenda.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.picLeyenda.Controls.Add(Me.imgCapas_0)
        Me.picLeyenda.Controls.Add(Me.picResalte)
        Me.picLeyenda.Controls.Add(Me.chkCapas_0)
        Me.picLeyenda.Cursor = System.Windows.Forms.Cursors.Default
        Me.picLeyenda.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.picLeyenda, "picLeyenda")
        Me.picLeyenda.Name = "picLeyenda"
        Me.picLeyenda.TabStop = True
        '
        'imgCapas_0
        '
        resources.ApplyResources(Me.imgCapas_0, "imgCapas_0")
        Me.imgCapas_0.Name = "imgCapas_0"
        Me.imgCapas_0.TabStop = False
        '
        'picResalte
        '
        resources.ApplyResources(Me.picResalte, "picResalte")
        Me.picResalte.Name = "picResalte"
        '
        'chkCapas_0
        '
        Me.chkCapas_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkCapas_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCapas_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.chkCapas_0, "chkCapas_0")
        Me.chkCapas_0.Name = "chkCapas_0"
        Me.chkCapas_0.TabStop = False
        Me.chkCapas_0.UseVisualStyleBackColor = False
        '
        'imgSplitter
        '
        Me.imgSplitter.BackColor = System.Drawing.SystemColors.Control
        Me.imgSplitter.Controls.Add(Me.imgSp_D)
        Me.imgSplitter.Controls.Add(Me.imgSp_I)
        Me.imgSplitter.Cursor = System.Windows.Forms.Cursors.SizeWE
        resources.ApplyResources(Me.imgSplitter, "imgSplitter")
        Me.imgSplitter.Name = "imgSplitter"
        '
        'imgSp_D
        '
        Me.imgSp_D.BackColor = System.Drawing.SystemColors.ControlDark
        resources.ApplyResources(Me.imgSp_D, "imgSp_D")
        Me.imgSp_D.Name = "imgSp_D"
        '
        'imgSp_I
        '
        Me.imgSp_I.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.imgSp_I, "imgSp_I")
        Me.imgSp_I.Name = "imgSp_I"
        '
        'picSplitter
        '
        Me.picSplitter.BackColor = System.Drawing.SystemColors.Desktop
        Me.picSplitter.Controls.Add(Me.picSp_D)
        Me.picSplitter.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picSplitter, "picSplitter")
        Me.picSplitter.Name = "picSplitter"
        '
        'picSp_D
        '
        Me.picSp_D.BackColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.picSp_D, "picSp_D")
        Me.picSp_D.Name = "picSp_D"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.pan_FondoMapa)
        Me.Panel4.Controls.Add(Me.pan_izda)
        Me.Panel4.Controls.Add(Me.pan_abajo)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'pan_FondoMapa
        '
        Me.pan_FondoMapa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pan_FondoMapa.Controls.Add(Me.picMapa)
        resources.ApplyResources(Me.pan_FondoMapa, "pan_FondoMapa")
        Me.pan_FondoMapa.Name = "pan_FondoMapa"
        '
        'picMapa
        '
        Me.picMapa.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picMapa, "picMapa")
        Me.picMapa.Name = "picMapa"
        Me.picMapa.TabStop = False
        '
        'pan_izda
        '
        Me.pan_izda.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.pan_izda, "pan_izda")
        Me.pan_izda.Name = "pan_izda"
        '
        'pan_abajo
        '
        Me.pan_abajo.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.pan_abajo, "pan_abajo")
        Me.pan_abajo.Name = "pan_abajo"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdBoton_0, Me.cmdBoton_1, Me.cmdBoton_2, Me.ToolStripSeparator9, Me.optBoton_0, Me.optBoton_3, Me.optBoton_4, Me.optBoton_1, Me.optBoton_2, Me.ToolStripSeparator24, Me.cmdBoton_31, Me.ToolStripSeparator14, Me.cmdBoton_11, Me.cmdBoton_12, Me.cmdBoton_14, Me.cmdBoton_15})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'cmdBoton_0
        '
        Me.cmdBoton_0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_0, "cmdBoton_0")
        Me.cmdBoton_0.Name = "cmdBoton_0"
        '
        'cmdBoton_1
        '
        Me.cmdBoton_1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_1, "cmdBoton_1")
        Me.cmdBoton_1.Name = "cmdBoton_1"
        '
        'cmdBoton_2
        '
        Me.cmdBoton_2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_2, "cmdBoton_2")
        Me.cmdBoton_2.Name = "cmdBoton_2"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'optBoton_0
        '
        Me.optBoton_0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.optBoton_0, "optBoton_0")
        Me.optBoton_0.Name = "optBoton_0"
        '
        'optBoton_3
        '
        Me.optBoton_3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.optBoton_3, "optBoton_3")
        Me.optBoton_3.Name = "optBoton_3"
        '
        'optBoton_4
        '
        Me.optBoton_4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.optBoton_4, "optBoton_4")
        Me.optBoton_4.Name = "optBoton_4"
        '
        'optBoton_1
        '
        Me.optBoton_1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.optBoton_1, "optBoton_1")
        Me.optBoton_1.Name = "optBoton_1"
        '
        'optBoton_2
        '
        Me.optBoton_2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.optBoton_2, "optBoton_2")
        Me.optBoton_2.Name = "optBoton_2"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        resources.ApplyResources(Me.ToolStripSeparator24, "ToolStripSeparator24")
        '
        'cmdBoton_31
        '
        Me.cmdBoton_31.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_31, "cmdBoton_31")
        Me.cmdBoton_31.Name = "cmdBoton_31"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'cmdBoton_11
        '
        Me.cmdBoton_11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_11, "cmdBoton_11")
        Me.cmdBoton_11.Name = "cmdBoton_11"
        '
        'cmdBoton_12
        '
        Me.cmdBoton_12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_12, "cmdBoton_12")
        Me.cmdBoton_12.Name = "cmdBoton_12"
        '
        'cmdBoton_14
        '
        Me.cmdBoton_14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_14, "cmdBoton_14")
        Me.cmdBoton_14.Name = "cmdBoton_14"
        '
        'cmdBoton_15
        '
        Me.cmdBoton_15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_15, "cmdBoton_15")
        Me.cmdBoton_15.Name = "cmdBoton_15"
        '
        'frmVistaSimple
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.picFondo_0)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.imgSplitter)
        Me.Controls.Add(Me.picSplitter)
        Me.Controls.Add(Me.picEstado)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel4)
        Me.KeyPreview = True
        Me.Name = "frmVistaSimple"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.picEstado.ResumeLayout(False)
        Me.picEstado.PerformLayout()
        Me.picPanel_2.ResumeLayout(False)
        Me.picPanel_2.PerformLayout()
        Me.picFondo_0.ResumeLayout(False)
        Me.picLeyenda.ResumeLayout(False)
        CType(Me.imgCapas_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.imgSplitter.ResumeLayout(False)
        Me.picSplitter.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.pan_FondoMapa.ResumeLayout(False)
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuVer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopModPro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopModPro_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents picEstado As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents picPanel_4 As System.Windows.Forms.Panel
    Public WithEvents picPanel_3 As System.Windows.Forms.Panel
    Public WithEvents picPanel_2 As System.Windows.Forms.Panel
    Public WithEvents picPanel_1 As System.Windows.Forms.Panel
    Public WithEvents picPanel_0 As System.Windows.Forms.Panel
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Public WithEvents picFondo_0 As System.Windows.Forms.Panel
    Public WithEvents picLeyenda As System.Windows.Forms.Panel
    Friend WithEvents imgCapas_0 As System.Windows.Forms.PictureBox
    Friend WithEvents picResalte As System.Windows.Forms.Panel
    Public WithEvents chkCapas_0 As System.Windows.Forms.CheckBox
    Public WithEvents imgSplitter As System.Windows.Forms.Panel
    Friend WithEvents imgSp_D As System.Windows.Forms.Panel
    Friend WithEvents imgSp_I As System.Windows.Forms.Panel
    Public WithEvents picSplitter As System.Windows.Forms.Panel
    Friend WithEvents picSp_D As System.Windows.Forms.Panel
    Friend WithEvents mnuVerAux_5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents picMapa As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuVis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVisMete_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuVisEdi_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVisEdi_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVisEdi_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuVisEdi_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTemPro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTemLeySiNo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTemSQL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTemMov_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTemMov_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTemMov_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTemMov_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pan_FondoMapa As System.Windows.Forms.Panel
    Friend WithEvents pan_izda As System.Windows.Forms.Panel
    Friend WithEvents pan_abajo As System.Windows.Forms.Panel
    Friend WithEvents mnuVerAux_6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopModPro_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents optBoton_0 As System.Windows.Forms.ToolStripButton
    Friend WithEvents optBoton_3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents optBoton_4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents optBoton_1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents optBoton_2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdBoton_11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuVisExp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVisFin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdBoton_0 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_31 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuTemTab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVisPro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTemGua As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdBoton_1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuVisSal_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVisSal_2 As System.Windows.Forms.ToolStripMenuItem

End Class
