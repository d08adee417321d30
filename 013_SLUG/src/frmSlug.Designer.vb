Partial Class frmSlug
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSlug))
        Me.picEstado = New System.Windows.Forms.Panel()
        Me.picPanel_4 = New System.Windows.Forms.Panel()
        Me.picPanel_3 = New System.Windows.Forms.Panel()
        Me.picPanel_2 = New System.Windows.Forms.Panel()
        Me.picPanel_1 = New System.Windows.Forms.Panel()
        Me.picPanel_0 = New System.Windows.Forms.Panel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuPro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProOpen_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProOpen_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProCerrar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProGuardar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProComo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImpPro = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImpCar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImpCarBDA_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImpCarBDA_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExpSer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuProPropis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProPropis_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuProConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProConfigPag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProConfigImp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProWord = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuProFin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVerLey = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVerLey_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVerLey_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerModo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerModo_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerModo_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerModo_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerOpti = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerFijar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerCurva = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerIdioma = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerIdioma_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerIdioma_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenInd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenInd_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenInd_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenInd_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVenHijo_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenHijo_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenHijo_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenHijo_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVenHijo_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenHijo_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVenHijo_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenHijo_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAyu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAyuMan = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAyuAce = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.cmdBoton_0 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdBoton_11 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_12 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_13 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_14 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdBoton_21 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_22 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_2 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_23 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_24 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdBoton_91 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_92 = New System.Windows.Forms.ToolStripButton()
        Me.panPestas = New System.Windows.Forms.Panel()
        Me.panBotones = New System.Windows.Forms.Panel()
        Me.glBoton_0 = New braraZo.GlassButton()
        Me.panIzda = New System.Windows.Forms.Panel()
        Me.panDcha = New System.Windows.Forms.Panel()
        Me.prPanSepa = New braraZo.ctlPanelRelleno()
        Me.lblSepa = New System.Windows.Forms.Label()
        Me.panLin_1 = New System.Windows.Forms.Panel()
        Me.prPan_3 = New braraZo.ctlPanelRelleno()
        Me.lbl_3 = New System.Windows.Forms.Label()
        Me.prPan_2 = New braraZo.ctlPanelRelleno()
        Me.lbl_2 = New System.Windows.Forms.Label()
        Me.prPan_1 = New braraZo.ctlPanelRelleno()
        Me.lbl_1 = New System.Windows.Forms.Label()
        Me.panTree = New System.Windows.Forms.Panel()
        Me.treeV_1 = New System.Windows.Forms.TreeView()
        Me.panDALRONIA = New System.Windows.Forms.Panel()
        Me.picSplitter = New System.Windows.Forms.Panel()
        Me.picSp_D = New System.Windows.Forms.Panel()
        Me.imgSplitter = New System.Windows.Forms.Panel()
        Me.imgSp_D = New System.Windows.Forms.Panel()
        Me.imgSp_I = New System.Windows.Forms.Panel()
        Me.mnuPop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPop_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPop_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPop_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.picEstado.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.panPestas.SuspendLayout()
        Me.panBotones.SuspendLayout()
        Me.prPanSepa.SuspendLayout()
        Me.prPan_3.SuspendLayout()
        Me.prPan_2.SuspendLayout()
        Me.prPan_1.SuspendLayout()
        Me.panTree.SuspendLayout()
        Me.picSplitter.SuspendLayout()
        Me.imgSplitter.SuspendLayout()
        Me.mnuPop.SuspendLayout()
        Me.SuspendLayout()
        '
        'picEstado
        '
        Me.picEstado.BackColor = System.Drawing.Color.AliceBlue
        Me.picEstado.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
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
        Me.picPanel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPanel_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.picPanel_2, "picPanel_2")
        Me.picPanel_2.Name = "picPanel_2"
        Me.picPanel_2.TabStop = True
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
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Lavender
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPro, Me.mnuVer, Me.mnuHer, Me.mnuVen, Me.mnuAyu})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuPro
        '
        Me.mnuPro.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProOpen_0, Me.mnuProOpen_1, Me.mnuProCerrar, Me.mnuProGuardar, Me.mnuProComo, Me.ToolStripMenuItem1, Me.mnuImp, Me.mnuExp, Me.ToolStripSeparator12, Me.mnuProPropis, Me.mnuProPropis_2, Me.ToolStripSeparator13, Me.mnuProConfig, Me.mnuProPrint, Me.mnuProWord, Me.ToolStripMenuItem2, Me.mnuProFin, Me.ToolStripSeparator15})
        Me.mnuPro.Name = "mnuPro"
        resources.ApplyResources(Me.mnuPro, "mnuPro")
        '
        'mnuProOpen_0
        '
        resources.ApplyResources(Me.mnuProOpen_0, "mnuProOpen_0")
        Me.mnuProOpen_0.Name = "mnuProOpen_0"
        '
        'mnuProOpen_1
        '
        resources.ApplyResources(Me.mnuProOpen_1, "mnuProOpen_1")
        Me.mnuProOpen_1.Name = "mnuProOpen_1"
        '
        'mnuProCerrar
        '
        Me.mnuProCerrar.Name = "mnuProCerrar"
        resources.ApplyResources(Me.mnuProCerrar, "mnuProCerrar")
        '
        'mnuProGuardar
        '
        resources.ApplyResources(Me.mnuProGuardar, "mnuProGuardar")
        Me.mnuProGuardar.Name = "mnuProGuardar"
        '
        'mnuProComo
        '
        resources.ApplyResources(Me.mnuProComo, "mnuProComo")
        Me.mnuProComo.Name = "mnuProComo"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'mnuImp
        '
        Me.mnuImp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImpPro, Me.ToolStripSeparator11, Me.mnuImpCar})
        Me.mnuImp.Name = "mnuImp"
        resources.ApplyResources(Me.mnuImp, "mnuImp")
        '
        'mnuImpPro
        '
        Me.mnuImpPro.Name = "mnuImpPro"
        resources.ApplyResources(Me.mnuImpPro, "mnuImpPro")
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'mnuImpCar
        '
        Me.mnuImpCar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImpCarBDA_1, Me.mnuImpCarBDA_2})
        Me.mnuImpCar.Name = "mnuImpCar"
        resources.ApplyResources(Me.mnuImpCar, "mnuImpCar")
        '
        'mnuImpCarBDA_1
        '
        Me.mnuImpCarBDA_1.Name = "mnuImpCarBDA_1"
        resources.ApplyResources(Me.mnuImpCarBDA_1, "mnuImpCarBDA_1")
        '
        'mnuImpCarBDA_2
        '
        Me.mnuImpCarBDA_2.Name = "mnuImpCarBDA_2"
        resources.ApplyResources(Me.mnuImpCarBDA_2, "mnuImpCarBDA_2")
        '
        'mnuExp
        '
        Me.mnuExp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExpSer})
        Me.mnuExp.Name = "mnuExp"
        resources.ApplyResources(Me.mnuExp, "mnuExp")
        '
        'mnuExpSer
        '
        Me.mnuExpSer.Name = "mnuExpSer"
        resources.ApplyResources(Me.mnuExpSer, "mnuExpSer")
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'mnuProPropis
        '
        resources.ApplyResources(Me.mnuProPropis, "mnuProPropis")
        Me.mnuProPropis.Name = "mnuProPropis"
        '
        'mnuProPropis_2
        '
        resources.ApplyResources(Me.mnuProPropis_2, "mnuProPropis_2")
        Me.mnuProPropis_2.Name = "mnuProPropis_2"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'mnuProConfig
        '
        Me.mnuProConfig.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProConfigPag, Me.mnuProConfigImp})
        Me.mnuProConfig.Name = "mnuProConfig"
        resources.ApplyResources(Me.mnuProConfig, "mnuProConfig")
        '
        'mnuProConfigPag
        '
        Me.mnuProConfigPag.Name = "mnuProConfigPag"
        resources.ApplyResources(Me.mnuProConfigPag, "mnuProConfigPag")
        '
        'mnuProConfigImp
        '
        Me.mnuProConfigImp.Name = "mnuProConfigImp"
        resources.ApplyResources(Me.mnuProConfigImp, "mnuProConfigImp")
        '
        'mnuProPrint
        '
        Me.mnuProPrint.Name = "mnuProPrint"
        resources.ApplyResources(Me.mnuProPrint, "mnuProPrint")
        '
        'mnuProWord
        '
        resources.ApplyResources(Me.mnuProWord, "mnuProWord")
        Me.mnuProWord.Name = "mnuProWord"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'mnuProFin
        '
        resources.ApplyResources(Me.mnuProFin, "mnuProFin")
        Me.mnuProFin.Name = "mnuProFin"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'mnuVer
        '
        Me.mnuVer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVerLey})
        Me.mnuVer.Name = "mnuVer"
        resources.ApplyResources(Me.mnuVer, "mnuVer")
        '
        'mnuVerLey
        '
        Me.mnuVerLey.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVerLey_1, Me.mnuVerLey_2})
        Me.mnuVerLey.Name = "mnuVerLey"
        resources.ApplyResources(Me.mnuVerLey, "mnuVerLey")
        '
        'mnuVerLey_1
        '
        Me.mnuVerLey_1.Name = "mnuVerLey_1"
        resources.ApplyResources(Me.mnuVerLey_1, "mnuVerLey_1")
        '
        'mnuVerLey_2
        '
        Me.mnuVerLey_2.Name = "mnuVerLey_2"
        resources.ApplyResources(Me.mnuVerLey_2, "mnuVerLey_2")
        '
        'mnuHer
        '
        Me.mnuHer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerModo, Me.mnuHerOpti, Me.mnuHerFijar, Me.ToolStripSeparator9, Me.mnuHerCurva, Me.ToolStripSeparator10, Me.mnuHerIdioma})
        Me.mnuHer.Name = "mnuHer"
        resources.ApplyResources(Me.mnuHer, "mnuHer")
        '
        'mnuHerModo
        '
        Me.mnuHerModo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerModo_1, Me.mnuHerModo_2, Me.mnuHerModo_3})
        Me.mnuHerModo.Name = "mnuHerModo"
        resources.ApplyResources(Me.mnuHerModo, "mnuHerModo")
        '
        'mnuHerModo_1
        '
        Me.mnuHerModo_1.Name = "mnuHerModo_1"
        resources.ApplyResources(Me.mnuHerModo_1, "mnuHerModo_1")
        '
        'mnuHerModo_2
        '
        Me.mnuHerModo_2.Name = "mnuHerModo_2"
        resources.ApplyResources(Me.mnuHerModo_2, "mnuHerModo_2")
        '
        'mnuHerModo_3
        '
        Me.mnuHerModo_3.Name = "mnuHerModo_3"
        resources.ApplyResources(Me.mnuHerModo_3, "mnuHerModo_3")
        '
        'mnuHerOpti
        '
        resources.ApplyResources(Me.mnuHerOpti, "mnuHerOpti")
        Me.mnuHerOpti.Name = "mnuHerOpti"
        '
        'mnuHerFijar
        '
        resources.ApplyResources(Me.mnuHerFijar, "mnuHerFijar")
        Me.mnuHerFijar.Name = "mnuHerFijar"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'mnuHerCurva
        '
        Me.mnuHerCurva.Name = "mnuHerCurva"
        resources.ApplyResources(Me.mnuHerCurva, "mnuHerCurva")
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'mnuHerIdioma
        '
        Me.mnuHerIdioma.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerIdioma_1, Me.mnuHerIdioma_2})
        Me.mnuHerIdioma.Name = "mnuHerIdioma"
        resources.ApplyResources(Me.mnuHerIdioma, "mnuHerIdioma")
        '
        'mnuHerIdioma_1
        '
        resources.ApplyResources(Me.mnuHerIdioma_1, "mnuHerIdioma_1")
        Me.mnuHerIdioma_1.Name = "mnuHerIdioma_1"
        '
        'mnuHerIdioma_2
        '
        resources.ApplyResources(Me.mnuHerIdioma_2, "mnuHerIdioma_2")
        Me.mnuHerIdioma_2.Name = "mnuHerIdioma_2"
        '
        'mnuVen
        '
        Me.mnuVen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVenInd, Me.ToolStripSeparator26, Me.mnuVenHijo_1, Me.mnuVenHijo_2, Me.mnuVenHijo_3, Me.mnuVenHijo_4, Me.ToolStripSeparator1, Me.mnuVenHijo_5, Me.mnuVenHijo_6, Me.ToolStripSeparator2, Me.mnuVenHijo_10, Me.mnuVenHijo_11})
        Me.mnuVen.MergeIndex = 11
        Me.mnuVen.Name = "mnuVen"
        resources.ApplyResources(Me.mnuVen, "mnuVen")
        '
        'mnuVenInd
        '
        Me.mnuVenInd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVenInd_0, Me.mnuVenInd_1, Me.mnuVenInd_2})
        Me.mnuVenInd.Name = "mnuVenInd"
        resources.ApplyResources(Me.mnuVenInd, "mnuVenInd")
        '
        'mnuVenInd_0
        '
        Me.mnuVenInd_0.Name = "mnuVenInd_0"
        resources.ApplyResources(Me.mnuVenInd_0, "mnuVenInd_0")
        '
        'mnuVenInd_1
        '
        Me.mnuVenInd_1.Name = "mnuVenInd_1"
        resources.ApplyResources(Me.mnuVenInd_1, "mnuVenInd_1")
        '
        'mnuVenInd_2
        '
        Me.mnuVenInd_2.Name = "mnuVenInd_2"
        resources.ApplyResources(Me.mnuVenInd_2, "mnuVenInd_2")
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        resources.ApplyResources(Me.ToolStripSeparator26, "ToolStripSeparator26")
        '
        'mnuVenHijo_1
        '
        Me.mnuVenHijo_1.Name = "mnuVenHijo_1"
        resources.ApplyResources(Me.mnuVenHijo_1, "mnuVenHijo_1")
        '
        'mnuVenHijo_2
        '
        Me.mnuVenHijo_2.Name = "mnuVenHijo_2"
        resources.ApplyResources(Me.mnuVenHijo_2, "mnuVenHijo_2")
        '
        'mnuVenHijo_3
        '
        Me.mnuVenHijo_3.Name = "mnuVenHijo_3"
        resources.ApplyResources(Me.mnuVenHijo_3, "mnuVenHijo_3")
        '
        'mnuVenHijo_4
        '
        Me.mnuVenHijo_4.Name = "mnuVenHijo_4"
        resources.ApplyResources(Me.mnuVenHijo_4, "mnuVenHijo_4")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuVenHijo_5
        '
        Me.mnuVenHijo_5.Name = "mnuVenHijo_5"
        resources.ApplyResources(Me.mnuVenHijo_5, "mnuVenHijo_5")
        '
        'mnuVenHijo_6
        '
        Me.mnuVenHijo_6.Name = "mnuVenHijo_6"
        resources.ApplyResources(Me.mnuVenHijo_6, "mnuVenHijo_6")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'mnuVenHijo_10
        '
        resources.ApplyResources(Me.mnuVenHijo_10, "mnuVenHijo_10")
        Me.mnuVenHijo_10.Name = "mnuVenHijo_10"
        '
        'mnuVenHijo_11
        '
        resources.ApplyResources(Me.mnuVenHijo_11, "mnuVenHijo_11")
        Me.mnuVenHijo_11.Name = "mnuVenHijo_11"
        '
        'mnuAyu
        '
        Me.mnuAyu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAyuMan, Me.ToolStripMenuItem5, Me.mnuAyuAce})
        Me.mnuAyu.MergeIndex = 12
        Me.mnuAyu.Name = "mnuAyu"
        resources.ApplyResources(Me.mnuAyu, "mnuAyu")
        '
        'mnuAyuMan
        '
        resources.ApplyResources(Me.mnuAyuMan, "mnuAyuMan")
        Me.mnuAyuMan.Name = "mnuAyuMan"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'mnuAyuAce
        '
        resources.ApplyResources(Me.mnuAyuAce, "mnuAyuAce")
        Me.mnuAyuAce.Name = "mnuAyuAce"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Lavender
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdBoton_0, Me.cmdBoton_1, Me.ToolStripSeparator5, Me.cmdBoton_11, Me.cmdBoton_12, Me.cmdBoton_13, Me.cmdBoton_14, Me.ToolStripSeparator24, Me.cmdBoton_21, Me.cmdBoton_22, Me.cmdBoton_2, Me.cmdBoton_23, Me.cmdBoton_24, Me.ToolStripSeparator8, Me.cmdBoton_91, Me.cmdBoton_92})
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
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
        'cmdBoton_13
        '
        Me.cmdBoton_13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_13, "cmdBoton_13")
        Me.cmdBoton_13.Name = "cmdBoton_13"
        '
        'cmdBoton_14
        '
        Me.cmdBoton_14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_14, "cmdBoton_14")
        Me.cmdBoton_14.Name = "cmdBoton_14"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        resources.ApplyResources(Me.ToolStripSeparator24, "ToolStripSeparator24")
        '
        'cmdBoton_21
        '
        Me.cmdBoton_21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_21, "cmdBoton_21")
        Me.cmdBoton_21.Name = "cmdBoton_21"
        '
        'cmdBoton_22
        '
        Me.cmdBoton_22.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_22, "cmdBoton_22")
        Me.cmdBoton_22.Name = "cmdBoton_22"
        '
        'cmdBoton_2
        '
        Me.cmdBoton_2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_2, "cmdBoton_2")
        Me.cmdBoton_2.Name = "cmdBoton_2"
        '
        'cmdBoton_23
        '
        Me.cmdBoton_23.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_23, "cmdBoton_23")
        Me.cmdBoton_23.Name = "cmdBoton_23"
        '
        'cmdBoton_24
        '
        Me.cmdBoton_24.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_24, "cmdBoton_24")
        Me.cmdBoton_24.Name = "cmdBoton_24"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'cmdBoton_91
        '
        Me.cmdBoton_91.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_91, "cmdBoton_91")
        Me.cmdBoton_91.Name = "cmdBoton_91"
        '
        'cmdBoton_92
        '
        Me.cmdBoton_92.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_92, "cmdBoton_92")
        Me.cmdBoton_92.Name = "cmdBoton_92"
        '
        'panPestas
        '
        Me.panPestas.BackColor = System.Drawing.Color.Lavender
        Me.panPestas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panPestas.Controls.Add(Me.panBotones)
        Me.panPestas.Controls.Add(Me.prPan_3)
        Me.panPestas.Controls.Add(Me.prPan_2)
        Me.panPestas.Controls.Add(Me.prPan_1)
        resources.ApplyResources(Me.panPestas, "panPestas")
        Me.panPestas.Name = "panPestas"
        '
        'panBotones
        '
        resources.ApplyResources(Me.panBotones, "panBotones")
        Me.panBotones.BackColor = System.Drawing.Color.Lavender
        Me.panBotones.Controls.Add(Me.glBoton_0)
        Me.panBotones.Controls.Add(Me.panIzda)
        Me.panBotones.Controls.Add(Me.panDcha)
        Me.panBotones.Controls.Add(Me.prPanSepa)
        Me.panBotones.Name = "panBotones"
        '
        'glBoton_0
        '
        Me.glBoton_0.BackColor = System.Drawing.Color.LightSteelBlue
        resources.ApplyResources(Me.glBoton_0, "glBoton_0")
        Me.glBoton_0.ForeColor = System.Drawing.Color.RoyalBlue
        Me.glBoton_0.InnerBorderColor = System.Drawing.Color.LavenderBlush
        Me.glBoton_0.Name = "glBoton_0"
        '
        'panIzda
        '
        Me.panIzda.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panIzda, "panIzda")
        Me.panIzda.Name = "panIzda"
        '
        'panDcha
        '
        Me.panDcha.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panDcha, "panDcha")
        Me.panDcha.Name = "panDcha"
        '
        'prPanSepa
        '
        Me.prPanSepa.BackColor = System.Drawing.Color.CornflowerBlue
        Me.prPanSepa.BackColor1 = System.Drawing.Color.White
        Me.prPanSepa.BackColor2 = System.Drawing.Color.Transparent
        Me.prPanSepa.Controls.Add(Me.lblSepa)
        Me.prPanSepa.Controls.Add(Me.panLin_1)
        Me.prPanSepa.DegradadoCentral = True
        resources.ApplyResources(Me.prPanSepa, "prPanSepa")
        Me.prPanSepa.Name = "prPanSepa"
        '
        'lblSepa
        '
        Me.lblSepa.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSepa, "lblSepa")
        Me.lblSepa.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.lblSepa.Name = "lblSepa"
        '
        'panLin_1
        '
        Me.panLin_1.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.panLin_1, "panLin_1")
        Me.panLin_1.Name = "panLin_1"
        '
        'prPan_3
        '
        Me.prPan_3.BackColor1 = System.Drawing.Color.CornflowerBlue
        Me.prPan_3.BackColor2 = System.Drawing.Color.Lavender
        Me.prPan_3.Controls.Add(Me.lbl_3)
        Me.prPan_3.DegradadoCentral = True
        resources.ApplyResources(Me.prPan_3, "prPan_3")
        Me.prPan_3.Gradiente = funGDI.funRelleno.tipoGradiente.Transparente_horizontal
        Me.prPan_3.Name = "prPan_3"
        '
        'lbl_3
        '
        Me.lbl_3.BackColor = System.Drawing.Color.Transparent
        Me.lbl_3.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbl_3, "lbl_3")
        Me.lbl_3.ForeColor = System.Drawing.Color.White
        Me.lbl_3.Name = "lbl_3"
        '
        'prPan_2
        '
        Me.prPan_2.BackColor1 = System.Drawing.Color.Blue
        Me.prPan_2.BackColor2 = System.Drawing.Color.Lavender
        Me.prPan_2.Controls.Add(Me.lbl_2)
        Me.prPan_2.DegradadoCentral = True
        resources.ApplyResources(Me.prPan_2, "prPan_2")
        Me.prPan_2.Gradiente = funGDI.funRelleno.tipoGradiente.Transparente_horizontal
        Me.prPan_2.Name = "prPan_2"
        '
        'lbl_2
        '
        Me.lbl_2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_2.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbl_2, "lbl_2")
        Me.lbl_2.ForeColor = System.Drawing.Color.White
        Me.lbl_2.Name = "lbl_2"
        '
        'prPan_1
        '
        Me.prPan_1.BackColor1 = System.Drawing.Color.DarkBlue
        Me.prPan_1.BackColor2 = System.Drawing.Color.Lavender
        Me.prPan_1.Controls.Add(Me.lbl_1)
        Me.prPan_1.DegradadoCentral = True
        resources.ApplyResources(Me.prPan_1, "prPan_1")
        Me.prPan_1.Gradiente = funGDI.funRelleno.tipoGradiente.Transparente_horizontal
        Me.prPan_1.Name = "prPan_1"
        '
        'lbl_1
        '
        Me.lbl_1.BackColor = System.Drawing.Color.Transparent
        Me.lbl_1.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbl_1, "lbl_1")
        Me.lbl_1.ForeColor = System.Drawing.Color.White
        Me.lbl_1.Name = "lbl_1"
        '
        'panTree
        '
        Me.panTree.BackColor = System.Drawing.Color.Lavender
        Me.panTree.Controls.Add(Me.treeV_1)
        resources.ApplyResources(Me.panTree, "panTree")
        Me.panTree.Name = "panTree"
        '
        'treeV_1
        '
        Me.treeV_1.BackColor = System.Drawing.Color.Lavender
        resources.ApplyResources(Me.treeV_1, "treeV_1")
        Me.treeV_1.Name = "treeV_1"
        '
        'panDALRONIA
        '
        resources.ApplyResources(Me.panDALRONIA, "panDALRONIA")
        Me.panDALRONIA.BackColor = System.Drawing.Color.Lavender
        Me.panDALRONIA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panDALRONIA.Name = "panDALRONIA"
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
        'mnuPop
        '
        Me.mnuPop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPop_1, Me.mnuPop_2, Me.mnuPop_3})
        Me.mnuPop.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.mnuPop, "mnuPop")
        '
        'mnuPop_1
        '
        resources.ApplyResources(Me.mnuPop_1, "mnuPop_1")
        Me.mnuPop_1.Name = "mnuPop_1"
        '
        'mnuPop_2
        '
        resources.ApplyResources(Me.mnuPop_2, "mnuPop_2")
        Me.mnuPop_2.Name = "mnuPop_2"
        '
        'mnuPop_3
        '
        resources.ApplyResources(Me.mnuPop_3, "mnuPop_3")
        Me.mnuPop_3.Name = "mnuPop_3"
        '
        'frmSlug
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.picSplitter)
        Me.Controls.Add(Me.imgSplitter)
        Me.Controls.Add(Me.panDALRONIA)
        Me.Controls.Add(Me.panTree)
        Me.Controls.Add(Me.panPestas)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.picEstado)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "frmSlug"
        Me.picEstado.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.panPestas.ResumeLayout(False)
        Me.panBotones.ResumeLayout(False)
        Me.prPanSepa.ResumeLayout(False)
        Me.prPan_3.ResumeLayout(False)
        Me.prPan_2.ResumeLayout(False)
        Me.prPan_1.ResumeLayout(False)
        Me.panTree.ResumeLayout(False)
        Me.picSplitter.ResumeLayout(False)
        Me.imgSplitter.ResumeLayout(False)
        Me.mnuPop.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
