Partial Class frmGraficoSlug
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGraficoSlug))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.cmdBoton_0 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdBoton_4 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_2 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_3 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_7 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.optBoton_0 = New System.Windows.Forms.ToolStripButton()
        Me.optBoton_3 = New System.Windows.Forms.ToolStripButton()
        Me.optBoton_4 = New System.Windows.Forms.ToolStripButton()
        Me.optBoton_1 = New System.Windows.Forms.ToolStripButton()
        Me.optBoton_2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdBoton_11 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_12 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_13 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdBoton_6 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_5 = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuArc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArcConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArcConfigPag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArcConfigImp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArcPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArcExp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuArcFin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVerNotas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVerLey = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVerGra = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVerPar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerNue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerEli = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSerPropis = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSerMov_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerMov_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerMov_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerMov_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDat_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDat_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGra = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraPropis = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGraPropisX = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraPropisY = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraEje2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerFijar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerOptimiza = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerSimula = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerExc_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAyu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAyuMan = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAyuAce = New System.Windows.Forms.ToolStripMenuItem()
        Me.picEstado = New System.Windows.Forms.Panel()
        Me.picPanel_4 = New System.Windows.Forms.Panel()
        Me.picPanel_3 = New System.Windows.Forms.Panel()
        Me.picPanel_2 = New System.Windows.Forms.Panel()
        Me.picPanel_1 = New System.Windows.Forms.Panel()
        Me.picPanel_0 = New System.Windows.Forms.Panel()
        Me.picFondo_0 = New System.Windows.Forms.Panel()
        Me.picLeyenda = New System.Windows.Forms.Panel()
        Me.picResalte = New System.Windows.Forms.Panel()
        Me.chkCapas_0 = New System.Windows.Forms.CheckBox()
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me.imgSplitter = New System.Windows.Forms.Panel()
        Me.imgSp_D = New System.Windows.Forms.Panel()
        Me.imgSp_I = New System.Windows.Forms.Panel()
        Me.picSplitter = New System.Windows.Forms.Panel()
        Me.picSp_D = New System.Windows.Forms.Panel()
        Me.picMapa = New System.Windows.Forms.PictureBox()
        Me.picLeyendaMapa = New System.Windows.Forms.Panel()
        Me.picResize_1 = New System.Windows.Forms.PictureBox()
        Me.picTitulo_1 = New braraZo.ctlPanelRelleno()
        Me.btnTitulo_2 = New System.Windows.Forms.Button()
        Me.lblTitulo_1 = New System.Windows.Forms.Label()
        Me.btnTitulo_1 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.picPuntos = New System.Windows.Forms.Panel()
        Me.cmdOK_0 = New System.Windows.Forms.Button()
        Me.cmdOK_1 = New System.Windows.Forms.Button()
        Me.imgPuntos = New System.Windows.Forms.Panel()
        Me.lblPuntos = New System.Windows.Forms.Label()
        Me.chkPuntos = New System.Windows.Forms.CheckBox()
        Me.picParametros = New System.Windows.Forms.Panel()
        Me.panPar = New System.Windows.Forms.Panel()
        Me.pan_3 = New System.Windows.Forms.Panel()
        Me.chkCandado_3 = New System.Windows.Forms.CheckBox()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.btnAbajo_3 = New System.Windows.Forms.Button()
        Me.btnArriba_3 = New System.Windows.Forms.Button()
        Me.txtInc_3 = New System.Windows.Forms.TextBox()
        Me.lblInc_3 = New System.Windows.Forms.Label()
        Me.lblDatos_3 = New System.Windows.Forms.Label()
        Me.lblUnis_3 = New System.Windows.Forms.Label()
        Me.pan_2 = New System.Windows.Forms.Panel()
        Me.chkCandado_2 = New System.Windows.Forms.CheckBox()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.btnAbajo_2 = New System.Windows.Forms.Button()
        Me.btnArriba_2 = New System.Windows.Forms.Button()
        Me.lblUnis_2 = New System.Windows.Forms.Label()
        Me.txtInc_2 = New System.Windows.Forms.TextBox()
        Me.lblInc_2 = New System.Windows.Forms.Label()
        Me.lblDatos_2 = New System.Windows.Forms.Label()
        Me.pan_1 = New System.Windows.Forms.Panel()
        Me.chkCandado_1 = New System.Windows.Forms.CheckBox()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.btnAbajo_1 = New System.Windows.Forms.Button()
        Me.btnArriba_1 = New System.Windows.Forms.Button()
        Me.txtInc_1 = New System.Windows.Forms.TextBox()
        Me.lblInc_1 = New System.Windows.Forms.Label()
        Me.lblDatos_1 = New System.Windows.Forms.Label()
        Me.lblUnis_1 = New System.Windows.Forms.Label()
        Me.pan_0 = New System.Windows.Forms.Panel()
        Me.chkCandado_0 = New System.Windows.Forms.CheckBox()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.btnAbajo_0 = New System.Windows.Forms.Button()
        Me.btnArriba_0 = New System.Windows.Forms.Button()
        Me.txtInc_0 = New System.Windows.Forms.TextBox()
        Me.lblInc_0 = New System.Windows.Forms.Label()
        Me.lblDatos_0 = New System.Windows.Forms.Label()
        Me.lblUnis_0 = New System.Windows.Forms.Label()
        Me.picTitulo_2 = New braraZo.ctlPanelRelleno()
        Me.btnTitulo_12 = New System.Windows.Forms.Button()
        Me.lblTitulo_2 = New System.Windows.Forms.Label()
        Me.btnTitulo_11 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.picEstado.SuspendLayout()
        Me.picFondo_0.SuspendLayout()
        Me.picLeyenda.SuspendLayout()
        Me.imgSplitter.SuspendLayout()
        Me.picSplitter.SuspendLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picLeyendaMapa.SuspendLayout()
        CType(Me.picResize_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTitulo_1.SuspendLayout()
        Me.picPuntos.SuspendLayout()
        Me.picParametros.SuspendLayout()
        Me.panPar.SuspendLayout()
        Me.pan_3.SuspendLayout()
        Me.pan_2.SuspendLayout()
        Me.pan_1.SuspendLayout()
        Me.pan_0.SuspendLayout()
        Me.picTitulo_2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Lavender
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdBoton_0, Me.cmdBoton_1, Me.ToolStripSeparator1, Me.cmdBoton_4, Me.cmdBoton_2, Me.cmdBoton_3, Me.cmdBoton_7, Me.cmdBoton_8, Me.ToolStripSeparator2, Me.optBoton_0, Me.optBoton_3, Me.optBoton_4, Me.optBoton_1, Me.optBoton_2, Me.ToolStripSeparator6, Me.cmdBoton_11, Me.cmdBoton_12, Me.cmdBoton_13, Me.ToolStripSeparator8, Me.cmdBoton_6, Me.cmdBoton_5})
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'cmdBoton_4
        '
        Me.cmdBoton_4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_4, "cmdBoton_4")
        Me.cmdBoton_4.Name = "cmdBoton_4"
        '
        'cmdBoton_2
        '
        Me.cmdBoton_2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_2, "cmdBoton_2")
        Me.cmdBoton_2.Name = "cmdBoton_2"
        '
        'cmdBoton_3
        '
        Me.cmdBoton_3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_3, "cmdBoton_3")
        Me.cmdBoton_3.Name = "cmdBoton_3"
        '
        'cmdBoton_7
        '
        Me.cmdBoton_7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_7, "cmdBoton_7")
        Me.cmdBoton_7.Name = "cmdBoton_7"
        '
        'cmdBoton_8
        '
        Me.cmdBoton_8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_8, "cmdBoton_8")
        Me.cmdBoton_8.Name = "cmdBoton_8"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'optBoton_0
        '
        Me.optBoton_0.Checked = True
        Me.optBoton_0.CheckState = System.Windows.Forms.CheckState.Checked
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
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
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
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'cmdBoton_6
        '
        Me.cmdBoton_6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_6, "cmdBoton_6")
        Me.cmdBoton_6.Name = "cmdBoton_6"
        '
        'cmdBoton_5
        '
        Me.cmdBoton_5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_5, "cmdBoton_5")
        Me.cmdBoton_5.Name = "cmdBoton_5"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Lavender
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArc, Me.mnuVer, Me.mnuSer, Me.mnuDat, Me.mnuGra, Me.mnuHer, Me.mnuAyu})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuArc
        '
        Me.mnuArc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArcConfig, Me.mnuArcPrint, Me.mnuArcExp, Me.ToolStripSeparator4, Me.mnuArcFin})
        Me.mnuArc.MergeIndex = 0
        Me.mnuArc.Name = "mnuArc"
        resources.ApplyResources(Me.mnuArc, "mnuArc")
        '
        'mnuArcConfig
        '
        Me.mnuArcConfig.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArcConfigPag, Me.mnuArcConfigImp})
        Me.mnuArcConfig.Name = "mnuArcConfig"
        resources.ApplyResources(Me.mnuArcConfig, "mnuArcConfig")
        '
        'mnuArcConfigPag
        '
        Me.mnuArcConfigPag.Name = "mnuArcConfigPag"
        resources.ApplyResources(Me.mnuArcConfigPag, "mnuArcConfigPag")
        '
        'mnuArcConfigImp
        '
        Me.mnuArcConfigImp.Name = "mnuArcConfigImp"
        resources.ApplyResources(Me.mnuArcConfigImp, "mnuArcConfigImp")
        '
        'mnuArcPrint
        '
        Me.mnuArcPrint.Name = "mnuArcPrint"
        resources.ApplyResources(Me.mnuArcPrint, "mnuArcPrint")
        '
        'mnuArcExp
        '
        Me.mnuArcExp.Name = "mnuArcExp"
        resources.ApplyResources(Me.mnuArcExp, "mnuArcExp")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'mnuArcFin
        '
        Me.mnuArcFin.Name = "mnuArcFin"
        resources.ApplyResources(Me.mnuArcFin, "mnuArcFin")
        '
        'mnuVer
        '
        Me.mnuVer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVerNotas, Me.mnuVerLey, Me.mnuVerGra, Me.ToolStripSeparator7, Me.mnuVerPar})
        Me.mnuVer.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuVer.MergeIndex = 2
        Me.mnuVer.Name = "mnuVer"
        resources.ApplyResources(Me.mnuVer, "mnuVer")
        '
        'mnuVerNotas
        '
        Me.mnuVerNotas.Name = "mnuVerNotas"
        resources.ApplyResources(Me.mnuVerNotas, "mnuVerNotas")
        '
        'mnuVerLey
        '
        Me.mnuVerLey.Name = "mnuVerLey"
        resources.ApplyResources(Me.mnuVerLey, "mnuVerLey")
        '
        'mnuVerGra
        '
        Me.mnuVerGra.Name = "mnuVerGra"
        resources.ApplyResources(Me.mnuVerGra, "mnuVerGra")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'mnuVerPar
        '
        Me.mnuVerPar.Name = "mnuVerPar"
        resources.ApplyResources(Me.mnuVerPar, "mnuVerPar")
        '
        'mnuSer
        '
        Me.mnuSer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSerNue, Me.mnuSerEli, Me.ToolStripMenuItem3, Me.mnuSerPropis, Me.ToolStripSeparator10, Me.mnuSerMov_1, Me.mnuSerMov_2, Me.mnuSerMov_3, Me.mnuSerMov_4})
        Me.mnuSer.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuSer.MergeIndex = 1
        Me.mnuSer.Name = "mnuSer"
        resources.ApplyResources(Me.mnuSer, "mnuSer")
        '
        'mnuSerNue
        '
        Me.mnuSerNue.Name = "mnuSerNue"
        resources.ApplyResources(Me.mnuSerNue, "mnuSerNue")
        '
        'mnuSerEli
        '
        Me.mnuSerEli.Name = "mnuSerEli"
        resources.ApplyResources(Me.mnuSerEli, "mnuSerEli")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'mnuSerPropis
        '
        Me.mnuSerPropis.Name = "mnuSerPropis"
        resources.ApplyResources(Me.mnuSerPropis, "mnuSerPropis")
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'mnuSerMov_1
        '
        Me.mnuSerMov_1.Name = "mnuSerMov_1"
        resources.ApplyResources(Me.mnuSerMov_1, "mnuSerMov_1")
        '
        'mnuSerMov_2
        '
        Me.mnuSerMov_2.Name = "mnuSerMov_2"
        resources.ApplyResources(Me.mnuSerMov_2, "mnuSerMov_2")
        '
        'mnuSerMov_3
        '
        Me.mnuSerMov_3.Name = "mnuSerMov_3"
        resources.ApplyResources(Me.mnuSerMov_3, "mnuSerMov_3")
        '
        'mnuSerMov_4
        '
        Me.mnuSerMov_4.Name = "mnuSerMov_4"
        resources.ApplyResources(Me.mnuSerMov_4, "mnuSerMov_4")
        '
        'mnuDat
        '
        Me.mnuDat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDat_1, Me.mnuDat_2})
        Me.mnuDat.Name = "mnuDat"
        resources.ApplyResources(Me.mnuDat, "mnuDat")
        '
        'mnuDat_1
        '
        Me.mnuDat_1.Name = "mnuDat_1"
        resources.ApplyResources(Me.mnuDat_1, "mnuDat_1")
        '
        'mnuDat_2
        '
        Me.mnuDat_2.Name = "mnuDat_2"
        resources.ApplyResources(Me.mnuDat_2, "mnuDat_2")
        '
        'mnuGra
        '
        Me.mnuGra.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGraPropis, Me.ToolStripMenuItem4, Me.mnuGraPropisX, Me.mnuGraPropisY, Me.mnuGraEje2})
        Me.mnuGra.Name = "mnuGra"
        resources.ApplyResources(Me.mnuGra, "mnuGra")
        '
        'mnuGraPropis
        '
        Me.mnuGraPropis.Name = "mnuGraPropis"
        resources.ApplyResources(Me.mnuGraPropis, "mnuGraPropis")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'mnuGraPropisX
        '
        Me.mnuGraPropisX.Name = "mnuGraPropisX"
        resources.ApplyResources(Me.mnuGraPropisX, "mnuGraPropisX")
        '
        'mnuGraPropisY
        '
        Me.mnuGraPropisY.Name = "mnuGraPropisY"
        resources.ApplyResources(Me.mnuGraPropisY, "mnuGraPropisY")
        '
        'mnuGraEje2
        '
        Me.mnuGraEje2.Name = "mnuGraEje2"
        resources.ApplyResources(Me.mnuGraEje2, "mnuGraEje2")
        '
        'mnuHer
        '
        Me.mnuHer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerFijar, Me.mnuHerOptimiza, Me.mnuHerSimula, Me.ToolStripSeparator3, Me.mnuHerExc_0})
        Me.mnuHer.MergeIndex = 10
        Me.mnuHer.Name = "mnuHer"
        resources.ApplyResources(Me.mnuHer, "mnuHer")
        '
        'mnuHerFijar
        '
        resources.ApplyResources(Me.mnuHerFijar, "mnuHerFijar")
        Me.mnuHerFijar.Name = "mnuHerFijar"
        '
        'mnuHerOptimiza
        '
        resources.ApplyResources(Me.mnuHerOptimiza, "mnuHerOptimiza")
        Me.mnuHerOptimiza.Name = "mnuHerOptimiza"
        '
        'mnuHerSimula
        '
        Me.mnuHerSimula.Name = "mnuHerSimula"
        resources.ApplyResources(Me.mnuHerSimula, "mnuHerSimula")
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
        'mnuAyu
        '
        Me.mnuAyu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAyuMan, Me.ToolStripMenuItem5, Me.mnuAyuAce})
        Me.mnuAyu.MergeIndex = 12
        Me.mnuAyu.Name = "mnuAyu"
        resources.ApplyResources(Me.mnuAyu, "mnuAyu")
        '
        'mnuAyuMan
        '
        Me.mnuAyuMan.Name = "mnuAyuMan"
        resources.ApplyResources(Me.mnuAyuMan, "mnuAyuMan")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'mnuAyuAce
        '
        Me.mnuAyuAce.Name = "mnuAyuAce"
        resources.ApplyResources(Me.mnuAyuAce, "mnuAyuAce")
        '
        'picEstado
        '
        Me.picEstado.BackColor = System.Drawing.SystemColors.Control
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
        Me.picPanel_4.BackColor = System.Drawing.SystemColors.Control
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
        'picFondo_0
        '
        Me.picFondo_0.BackColor = System.Drawing.Color.Lavender
        Me.picFondo_0.Controls.Add(Me.picLeyenda)
        Me.picFondo_0.Controls.Add(Me.VScroll1)
        Me.picFondo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.picFondo_0.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.picFondo_0, "picFondo_0")
        Me.picFondo_0.Name = "picFondo_0"
        Me.picFondo_0.TabStop = True
        '
        'picLeyenda
        '
        Me.picLeyenda.BackColor = System.Drawing.Color.Transparent
        Me.picLeyenda.Controls.Add(Me.picResalte)
        Me.picLeyenda.Controls.Add(Me.chkCapas_0)
        Me.picLeyenda.Cursor = System.Windows.Forms.Cursors.Default
        Me.picLeyenda.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.picLeyenda, "picLeyenda")
        Me.picLeyenda.Name = "picLeyenda"
        Me.picLeyenda.TabStop = True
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
        'VScroll1
        '
        Me.VScroll1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.VScroll1, "VScroll1")
        Me.VScroll1.LargeChange = 1
        Me.VScroll1.Maximum = 32767
        Me.VScroll1.Name = "VScroll1"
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
        'picMapa
        '
        Me.picMapa.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picMapa, "picMapa")
        Me.picMapa.Name = "picMapa"
        Me.picMapa.TabStop = False
        '
        'picLeyendaMapa
        '
        Me.picLeyendaMapa.BackColor = System.Drawing.Color.White
        Me.picLeyendaMapa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picLeyendaMapa.Controls.Add(Me.picResize_1)
        Me.picLeyendaMapa.Controls.Add(Me.picTitulo_1)
        resources.ApplyResources(Me.picLeyendaMapa, "picLeyendaMapa")
        Me.picLeyendaMapa.Name = "picLeyendaMapa"
        '
        'picResize_1
        '
        resources.ApplyResources(Me.picResize_1, "picResize_1")
        Me.picResize_1.BackColor = System.Drawing.Color.White
        Me.picResize_1.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.picResize_1.Name = "picResize_1"
        Me.picResize_1.TabStop = False
        '
        'picTitulo_1
        '
        Me.picTitulo_1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.picTitulo_1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.picTitulo_1.Controls.Add(Me.btnTitulo_2)
        Me.picTitulo_1.Controls.Add(Me.lblTitulo_1)
        Me.picTitulo_1.Controls.Add(Me.btnTitulo_1)
        Me.picTitulo_1.DegradadoCentral = False
        resources.ApplyResources(Me.picTitulo_1, "picTitulo_1")
        Me.picTitulo_1.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.picTitulo_1.Name = "picTitulo_1"
        '
        'btnTitulo_2
        '
        Me.btnTitulo_2.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnTitulo_2, "btnTitulo_2")
        Me.btnTitulo_2.Name = "btnTitulo_2"
        Me.btnTitulo_2.UseVisualStyleBackColor = False
        '
        'lblTitulo_1
        '
        Me.lblTitulo_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitulo_1, "lblTitulo_1")
        Me.lblTitulo_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_1.Name = "lblTitulo_1"
        '
        'btnTitulo_1
        '
        Me.btnTitulo_1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnTitulo_1, "btnTitulo_1")
        Me.btnTitulo_1.Name = "btnTitulo_1"
        Me.btnTitulo_1.UseVisualStyleBackColor = False
        '
        'picPuntos
        '
        Me.picPuntos.BackColor = System.Drawing.SystemColors.Info
        Me.picPuntos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPuntos.Controls.Add(Me.cmdOK_0)
        Me.picPuntos.Controls.Add(Me.cmdOK_1)
        Me.picPuntos.Controls.Add(Me.imgPuntos)
        Me.picPuntos.Controls.Add(Me.lblPuntos)
        Me.picPuntos.Controls.Add(Me.chkPuntos)
        resources.ApplyResources(Me.picPuntos, "picPuntos")
        Me.picPuntos.Name = "picPuntos"
        '
        'cmdOK_0
        '
        resources.ApplyResources(Me.cmdOK_0, "cmdOK_0")
        Me.cmdOK_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK_0.Name = "cmdOK_0"
        Me.cmdOK_0.UseVisualStyleBackColor = False
        '
        'cmdOK_1
        '
        resources.ApplyResources(Me.cmdOK_1, "cmdOK_1")
        Me.cmdOK_1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK_1.Name = "cmdOK_1"
        Me.cmdOK_1.UseVisualStyleBackColor = False
        '
        'imgPuntos
        '
        resources.ApplyResources(Me.imgPuntos, "imgPuntos")
        Me.imgPuntos.BackColor = System.Drawing.Color.Transparent
        Me.imgPuntos.Name = "imgPuntos"
        '
        'lblPuntos
        '
        resources.ApplyResources(Me.lblPuntos, "lblPuntos")
        Me.lblPuntos.Name = "lblPuntos"
        '
        'chkPuntos
        '
        resources.ApplyResources(Me.chkPuntos, "chkPuntos")
        Me.chkPuntos.Name = "chkPuntos"
        Me.chkPuntos.UseVisualStyleBackColor = True
        '
        'picParametros
        '
        Me.picParametros.BackColor = System.Drawing.SystemColors.Info
        Me.picParametros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picParametros.Controls.Add(Me.panPar)
        Me.picParametros.Controls.Add(Me.picTitulo_2)
        resources.ApplyResources(Me.picParametros, "picParametros")
        Me.picParametros.Name = "picParametros"
        '
        'panPar
        '
        Me.panPar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panPar.Controls.Add(Me.pan_3)
        Me.panPar.Controls.Add(Me.pan_2)
        Me.panPar.Controls.Add(Me.pan_1)
        Me.panPar.Controls.Add(Me.pan_0)
        resources.ApplyResources(Me.panPar, "panPar")
        Me.panPar.Name = "panPar"
        '
        'pan_3
        '
        Me.pan_3.BackColor = System.Drawing.Color.Transparent
        Me.pan_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pan_3.Controls.Add(Me.chkCandado_3)
        Me.pan_3.Controls.Add(Me.txtDatos_3)
        Me.pan_3.Controls.Add(Me.btnAbajo_3)
        Me.pan_3.Controls.Add(Me.btnArriba_3)
        Me.pan_3.Controls.Add(Me.txtInc_3)
        Me.pan_3.Controls.Add(Me.lblInc_3)
        Me.pan_3.Controls.Add(Me.lblDatos_3)
        Me.pan_3.Controls.Add(Me.lblUnis_3)
        resources.ApplyResources(Me.pan_3, "pan_3")
        Me.pan_3.Name = "pan_3"
        '
        'chkCandado_3
        '
        resources.ApplyResources(Me.chkCandado_3, "chkCandado_3")
        Me.chkCandado_3.BackColor = System.Drawing.Color.Transparent
        Me.chkCandado_3.BackgroundImage = My.Resources.Resources.lock_open
        Me.chkCandado_3.Name = "chkCandado_3"
        Me.chkCandado_3.UseVisualStyleBackColor = False
        '
        'txtDatos_3
        '
        resources.ApplyResources(Me.txtDatos_3, "txtDatos_3")
        Me.txtDatos_3.Name = "txtDatos_3"
        '
        'btnAbajo_3
        '
        resources.ApplyResources(Me.btnAbajo_3, "btnAbajo_3")
        Me.btnAbajo_3.Name = "btnAbajo_3"
        Me.btnAbajo_3.UseVisualStyleBackColor = True
        '
        'btnArriba_3
        '
        resources.ApplyResources(Me.btnArriba_3, "btnArriba_3")
        Me.btnArriba_3.Name = "btnArriba_3"
        Me.btnArriba_3.UseVisualStyleBackColor = True
        '
        'txtInc_3
        '
        resources.ApplyResources(Me.txtInc_3, "txtInc_3")
        Me.txtInc_3.BackColor = System.Drawing.SystemColors.Info
        Me.txtInc_3.Name = "txtInc_3"
        '
        'lblInc_3
        '
        resources.ApplyResources(Me.lblInc_3, "lblInc_3")
        Me.lblInc_3.BackColor = System.Drawing.SystemColors.Info
        Me.lblInc_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInc_3.Name = "lblInc_3"
        '
        'lblDatos_3
        '
        resources.ApplyResources(Me.lblDatos_3, "lblDatos_3")
        Me.lblDatos_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDatos_3.Name = "lblDatos_3"
        '
        'lblUnis_3
        '
        resources.ApplyResources(Me.lblUnis_3, "lblUnis_3")
        Me.lblUnis_3.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnis_3.Name = "lblUnis_3"
        '
        'pan_2
        '
        Me.pan_2.BackColor = System.Drawing.Color.Transparent
        Me.pan_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pan_2.Controls.Add(Me.chkCandado_2)
        Me.pan_2.Controls.Add(Me.txtDatos_2)
        Me.pan_2.Controls.Add(Me.btnAbajo_2)
        Me.pan_2.Controls.Add(Me.btnArriba_2)
        Me.pan_2.Controls.Add(Me.lblUnis_2)
        Me.pan_2.Controls.Add(Me.txtInc_2)
        Me.pan_2.Controls.Add(Me.lblInc_2)
        Me.pan_2.Controls.Add(Me.lblDatos_2)
        resources.ApplyResources(Me.pan_2, "pan_2")
        Me.pan_2.Name = "pan_2"
        '
        'chkCandado_2
        '
        resources.ApplyResources(Me.chkCandado_2, "chkCandado_2")
        Me.chkCandado_2.BackColor = System.Drawing.Color.Transparent
        Me.chkCandado_2.BackgroundImage = My.Resources.Resources.lock_open
        Me.chkCandado_2.Name = "chkCandado_2"
        Me.chkCandado_2.UseVisualStyleBackColor = False
        '
        'txtDatos_2
        '
        resources.ApplyResources(Me.txtDatos_2, "txtDatos_2")
        Me.txtDatos_2.Name = "txtDatos_2"
        '
        'btnAbajo_2
        '
        resources.ApplyResources(Me.btnAbajo_2, "btnAbajo_2")
        Me.btnAbajo_2.Name = "btnAbajo_2"
        Me.btnAbajo_2.UseVisualStyleBackColor = True
        '
        'btnArriba_2
        '
        resources.ApplyResources(Me.btnArriba_2, "btnArriba_2")
        Me.btnArriba_2.Name = "btnArriba_2"
        Me.btnArriba_2.UseVisualStyleBackColor = True
        '
        'lblUnis_2
        '
        resources.ApplyResources(Me.lblUnis_2, "lblUnis_2")
        Me.lblUnis_2.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnis_2.Name = "lblUnis_2"
        '
        'txtInc_2
        '
        resources.ApplyResources(Me.txtInc_2, "txtInc_2")
        Me.txtInc_2.BackColor = System.Drawing.SystemColors.Info
        Me.txtInc_2.Name = "txtInc_2"
        '
        'lblInc_2
        '
        resources.ApplyResources(Me.lblInc_2, "lblInc_2")
        Me.lblInc_2.BackColor = System.Drawing.SystemColors.Info
        Me.lblInc_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInc_2.Name = "lblInc_2"
        '
        'lblDatos_2
        '
        resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
        Me.lblDatos_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDatos_2.Name = "lblDatos_2"
        '
        'pan_1
        '
        Me.pan_1.BackColor = System.Drawing.Color.Transparent
        Me.pan_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pan_1.Controls.Add(Me.chkCandado_1)
        Me.pan_1.Controls.Add(Me.txtDatos_1)
        Me.pan_1.Controls.Add(Me.btnAbajo_1)
        Me.pan_1.Controls.Add(Me.btnArriba_1)
        Me.pan_1.Controls.Add(Me.txtInc_1)
        Me.pan_1.Controls.Add(Me.lblInc_1)
        Me.pan_1.Controls.Add(Me.lblDatos_1)
        Me.pan_1.Controls.Add(Me.lblUnis_1)
        resources.ApplyResources(Me.pan_1, "pan_1")
        Me.pan_1.Name = "pan_1"
        '
        'chkCandado_1
        '
        resources.ApplyResources(Me.chkCandado_1, "chkCandado_1")
        Me.chkCandado_1.BackColor = System.Drawing.Color.Transparent
        Me.chkCandado_1.BackgroundImage = My.Resources.Resources.lock_open
        Me.chkCandado_1.Name = "chkCandado_1"
        Me.chkCandado_1.UseVisualStyleBackColor = False
        '
        'txtDatos_1
        '
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'btnAbajo_1
        '
        resources.ApplyResources(Me.btnAbajo_1, "btnAbajo_1")
        Me.btnAbajo_1.Name = "btnAbajo_1"
        Me.btnAbajo_1.UseVisualStyleBackColor = True
        '
        'btnArriba_1
        '
        resources.ApplyResources(Me.btnArriba_1, "btnArriba_1")
        Me.btnArriba_1.Name = "btnArriba_1"
        Me.btnArriba_1.UseVisualStyleBackColor = True
        '
        'txtInc_1
        '
        resources.ApplyResources(Me.txtInc_1, "txtInc_1")
        Me.txtInc_1.BackColor = System.Drawing.SystemColors.Info
        Me.txtInc_1.Name = "txtInc_1"
        '
        'lblInc_1
        '
        resources.ApplyResources(Me.lblInc_1, "lblInc_1")
        Me.lblInc_1.BackColor = System.Drawing.SystemColors.Info
        Me.lblInc_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInc_1.Name = "lblInc_1"
        '
        'lblDatos_1
        '
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'lblUnis_1
        '
        resources.ApplyResources(Me.lblUnis_1, "lblUnis_1")
        Me.lblUnis_1.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnis_1.Name = "lblUnis_1"
        '
        'pan_0
        '
        Me.pan_0.BackColor = System.Drawing.Color.Transparent
        Me.pan_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pan_0.Controls.Add(Me.chkCandado_0)
        Me.pan_0.Controls.Add(Me.txtDatos_0)
        Me.pan_0.Controls.Add(Me.btnAbajo_0)
        Me.pan_0.Controls.Add(Me.btnArriba_0)
        Me.pan_0.Controls.Add(Me.txtInc_0)
        Me.pan_0.Controls.Add(Me.lblInc_0)
        Me.pan_0.Controls.Add(Me.lblDatos_0)
        Me.pan_0.Controls.Add(Me.lblUnis_0)
        resources.ApplyResources(Me.pan_0, "pan_0")
        Me.pan_0.Name = "pan_0"
        '
        'chkCandado_0
        '
        resources.ApplyResources(Me.chkCandado_0, "chkCandado_0")
        Me.chkCandado_0.BackColor = System.Drawing.Color.Transparent
        Me.chkCandado_0.BackgroundImage = My.Resources.Resources.lock_open
        Me.chkCandado_0.Name = "chkCandado_0"
        Me.chkCandado_0.UseVisualStyleBackColor = False
        '
        'txtDatos_0
        '
        resources.ApplyResources(Me.txtDatos_0, "txtDatos_0")
        Me.txtDatos_0.Name = "txtDatos_0"
        '
        'btnAbajo_0
        '
        resources.ApplyResources(Me.btnAbajo_0, "btnAbajo_0")
        Me.btnAbajo_0.Name = "btnAbajo_0"
        Me.btnAbajo_0.UseVisualStyleBackColor = True
        '
        'btnArriba_0
        '
        resources.ApplyResources(Me.btnArriba_0, "btnArriba_0")
        Me.btnArriba_0.Name = "btnArriba_0"
        Me.btnArriba_0.UseVisualStyleBackColor = True
        '
        'txtInc_0
        '
        resources.ApplyResources(Me.txtInc_0, "txtInc_0")
        Me.txtInc_0.BackColor = System.Drawing.SystemColors.Info
        Me.txtInc_0.Name = "txtInc_0"
        '
        'lblInc_0
        '
        resources.ApplyResources(Me.lblInc_0, "lblInc_0")
        Me.lblInc_0.BackColor = System.Drawing.SystemColors.Info
        Me.lblInc_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInc_0.Name = "lblInc_0"
        '
        'lblDatos_0
        '
        resources.ApplyResources(Me.lblDatos_0, "lblDatos_0")
        Me.lblDatos_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDatos_0.Name = "lblDatos_0"
        '
        'lblUnis_0
        '
        resources.ApplyResources(Me.lblUnis_0, "lblUnis_0")
        Me.lblUnis_0.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnis_0.Name = "lblUnis_0"
        '
        'picTitulo_2
        '
        Me.picTitulo_2.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.picTitulo_2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.picTitulo_2.Controls.Add(Me.btnTitulo_12)
        Me.picTitulo_2.Controls.Add(Me.lblTitulo_2)
        Me.picTitulo_2.Controls.Add(Me.btnTitulo_11)
        Me.picTitulo_2.DegradadoCentral = False
        resources.ApplyResources(Me.picTitulo_2, "picTitulo_2")
        Me.picTitulo_2.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.picTitulo_2.Name = "picTitulo_2"
        '
        'btnTitulo_12
        '
        Me.btnTitulo_12.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnTitulo_12, "btnTitulo_12")
        Me.btnTitulo_12.Name = "btnTitulo_12"
        Me.btnTitulo_12.UseVisualStyleBackColor = False
        '
        'lblTitulo_2
        '
        Me.lblTitulo_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitulo_2, "lblTitulo_2")
        Me.lblTitulo_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_2.Name = "lblTitulo_2"
        '
        'btnTitulo_11
        '
        Me.btnTitulo_11.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnTitulo_11, "btnTitulo_11")
        Me.btnTitulo_11.Name = "btnTitulo_11"
        Me.btnTitulo_11.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.Color.Lavender
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Name = "Panel1"
        '
        'frmGraficoSlug
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.picParametros)
        Me.Controls.Add(Me.picPuntos)
        Me.Controls.Add(Me.picLeyendaMapa)
        Me.Controls.Add(Me.picSplitter)
        Me.Controls.Add(Me.imgSplitter)
        Me.Controls.Add(Me.picFondo_0)
        Me.Controls.Add(Me.picEstado)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.picMapa)
        Me.Name = "frmGraficoSlug"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.picEstado.ResumeLayout(False)
        Me.picFondo_0.ResumeLayout(False)
        Me.picLeyenda.ResumeLayout(False)
        Me.imgSplitter.ResumeLayout(False)
        Me.picSplitter.ResumeLayout(False)
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picLeyendaMapa.ResumeLayout(False)
        CType(Me.picResize_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTitulo_1.ResumeLayout(False)
        Me.picPuntos.ResumeLayout(False)
        Me.picPuntos.PerformLayout()
        Me.picParametros.ResumeLayout(False)
        Me.panPar.ResumeLayout(False)
        Me.pan_3.ResumeLayout(False)
        Me.pan_3.PerformLayout()
        Me.pan_2.ResumeLayout(False)
        Me.pan_2.PerformLayout()
        Me.pan_1.ResumeLayout(False)
        Me.pan_1.PerformLayout()
        Me.pan_0.ResumeLayout(False)
        Me.pan_0.PerformLayout()
        Me.picTitulo_2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
