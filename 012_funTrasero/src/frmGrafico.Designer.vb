Partial Class frmGrafico
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGrafico))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.cmdBoton_0 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdBoton_2 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_3 = New System.Windows.Forms.ToolStripButton()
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
        Me.mnuEdi = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdiTem_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdiTem_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdiTem_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEdiTem_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVerNotas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVerLey = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVerGra = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerNue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerEli = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSerPropis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerVer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerVer_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerVer_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSerMov_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerMov_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerMov_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSerMov_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGra = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraPropis = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGraPropisX = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraPropisY = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraEje2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerClima = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerClimaUtil = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerClimaInf = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerSim = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerSimEsta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerSimNor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerSimDes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerSimMov = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerSimDif = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerSimAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerSimFou = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerSimFouEsp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerSimFouSua = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerSimFouPer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerSimFouSin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerSimAju = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerSimAjuSin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerCruz = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerCruzCor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerCruzDeco = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerCruzDecoErr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerCruzDecoPar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerCruzDecoSim = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerCruzReg = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerTran = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerTranAju = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerTranSim = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerIdioma = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerIdioma_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerIdioma_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenInd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenInd_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenInd_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenInd_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenInd_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVenInd_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVenInd_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSerVer_3 = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(25, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdBoton_0, Me.cmdBoton_1, Me.ToolStripSeparator1, Me.cmdBoton_2, Me.cmdBoton_3, Me.ToolStripSeparator2, Me.optBoton_0, Me.optBoton_3, Me.optBoton_4, Me.optBoton_1, Me.optBoton_2, Me.ToolStripSeparator6, Me.cmdBoton_11, Me.cmdBoton_12, Me.cmdBoton_13, Me.ToolStripSeparator8, Me.cmdBoton_6, Me.cmdBoton_5})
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
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArc, Me.mnuEdi, Me.mnuVer, Me.mnuSer, Me.mnuGra, Me.mnuHer, Me.mnuVen, Me.mnuAyu})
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
        'mnuEdi
        '
        Me.mnuEdi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdiTem_1, Me.mnuEdiTem_2, Me.mnuEdiTem_3, Me.ToolStripSeparator12, Me.mnuEdiTem_4})
        Me.mnuEdi.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuEdi.MergeIndex = 1
        Me.mnuEdi.Name = "mnuEdi"
        resources.ApplyResources(Me.mnuEdi, "mnuEdi")
        '
        'mnuEdiTem_1
        '
        Me.mnuEdiTem_1.Name = "mnuEdiTem_1"
        resources.ApplyResources(Me.mnuEdiTem_1, "mnuEdiTem_1")
        '
        'mnuEdiTem_2
        '
        Me.mnuEdiTem_2.Name = "mnuEdiTem_2"
        resources.ApplyResources(Me.mnuEdiTem_2, "mnuEdiTem_2")
        '
        'mnuEdiTem_3
        '
        Me.mnuEdiTem_3.Name = "mnuEdiTem_3"
        resources.ApplyResources(Me.mnuEdiTem_3, "mnuEdiTem_3")
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'mnuEdiTem_4
        '
        Me.mnuEdiTem_4.Name = "mnuEdiTem_4"
        resources.ApplyResources(Me.mnuEdiTem_4, "mnuEdiTem_4")
        '
        'mnuVer
        '
        Me.mnuVer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVerNotas, Me.mnuVerLey, Me.mnuVerGra})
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
        'mnuSer
        '
        Me.mnuSer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSerNue, Me.mnuSerEli, Me.ToolStripMenuItem3, Me.mnuSerPropis, Me.mnuSerVer, Me.ToolStripSeparator10, Me.mnuSerMov_1, Me.mnuSerMov_2, Me.mnuSerMov_3, Me.mnuSerMov_4})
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
        'mnuSerVer
        '
        Me.mnuSerVer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSerVer_1, Me.ToolStripSeparator3, Me.mnuSerVer_2, Me.mnuSerVer_3})
        Me.mnuSerVer.Name = "mnuSerVer"
        resources.ApplyResources(Me.mnuSerVer, "mnuSerVer")
        '
        'mnuSerVer_1
        '
        Me.mnuSerVer_1.Name = "mnuSerVer_1"
        resources.ApplyResources(Me.mnuSerVer_1, "mnuSerVer_1")
        '
        'mnuSerVer_2
        '
        Me.mnuSerVer_2.Name = "mnuSerVer_2"
        resources.ApplyResources(Me.mnuSerVer_2, "mnuSerVer_2")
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
        Me.mnuHer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerClima, Me.ToolStripSeparator9, Me.mnuHerSim, Me.mnuHerCruz, Me.mnuHerTran, Me.ToolStripSeparator11, Me.mnuHerIdioma})
        Me.mnuHer.MergeIndex = 10
        Me.mnuHer.Name = "mnuHer"
        resources.ApplyResources(Me.mnuHer, "mnuHer")
        '
        'mnuHerClima
        '
        Me.mnuHerClima.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerClimaUtil, Me.mnuHerClimaInf})
        Me.mnuHerClima.Name = "mnuHerClima"
        resources.ApplyResources(Me.mnuHerClima, "mnuHerClima")
        '
        'mnuHerClimaUtil
        '
        Me.mnuHerClimaUtil.Name = "mnuHerClimaUtil"
        resources.ApplyResources(Me.mnuHerClimaUtil, "mnuHerClimaUtil")
        '
        'mnuHerClimaInf
        '
        Me.mnuHerClimaInf.Name = "mnuHerClimaInf"
        resources.ApplyResources(Me.mnuHerClimaInf, "mnuHerClimaInf")
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'mnuHerSim
        '
        Me.mnuHerSim.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerSimEsta, Me.mnuHerSimNor, Me.ToolStripMenuItem1, Me.mnuHerSimDes, Me.mnuHerSimMov, Me.mnuHerSimDif, Me.ToolStripMenuItem6, Me.mnuHerSimAuto, Me.mnuHerSimFou, Me.ToolStripMenuItem7, Me.mnuHerSimAju})
        Me.mnuHerSim.Name = "mnuHerSim"
        resources.ApplyResources(Me.mnuHerSim, "mnuHerSim")
        '
        'mnuHerSimEsta
        '
        Me.mnuHerSimEsta.Name = "mnuHerSimEsta"
        resources.ApplyResources(Me.mnuHerSimEsta, "mnuHerSimEsta")
        '
        'mnuHerSimNor
        '
        Me.mnuHerSimNor.Name = "mnuHerSimNor"
        resources.ApplyResources(Me.mnuHerSimNor, "mnuHerSimNor")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'mnuHerSimDes
        '
        Me.mnuHerSimDes.Name = "mnuHerSimDes"
        resources.ApplyResources(Me.mnuHerSimDes, "mnuHerSimDes")
        '
        'mnuHerSimMov
        '
        Me.mnuHerSimMov.Name = "mnuHerSimMov"
        resources.ApplyResources(Me.mnuHerSimMov, "mnuHerSimMov")
        '
        'mnuHerSimDif
        '
        Me.mnuHerSimDif.Name = "mnuHerSimDif"
        resources.ApplyResources(Me.mnuHerSimDif, "mnuHerSimDif")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'mnuHerSimAuto
        '
        Me.mnuHerSimAuto.Name = "mnuHerSimAuto"
        resources.ApplyResources(Me.mnuHerSimAuto, "mnuHerSimAuto")
        '
        'mnuHerSimFou
        '
        Me.mnuHerSimFou.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerSimFouEsp, Me.mnuHerSimFouSua, Me.mnuHerSimFouPer, Me.mnuHerSimFouSin})
        Me.mnuHerSimFou.Name = "mnuHerSimFou"
        resources.ApplyResources(Me.mnuHerSimFou, "mnuHerSimFou")
        '
        'mnuHerSimFouEsp
        '
        Me.mnuHerSimFouEsp.Name = "mnuHerSimFouEsp"
        resources.ApplyResources(Me.mnuHerSimFouEsp, "mnuHerSimFouEsp")
        '
        'mnuHerSimFouSua
        '
        Me.mnuHerSimFouSua.Name = "mnuHerSimFouSua"
        resources.ApplyResources(Me.mnuHerSimFouSua, "mnuHerSimFouSua")
        '
        'mnuHerSimFouPer
        '
        Me.mnuHerSimFouPer.Name = "mnuHerSimFouPer"
        resources.ApplyResources(Me.mnuHerSimFouPer, "mnuHerSimFouPer")
        '
        'mnuHerSimFouSin
        '
        Me.mnuHerSimFouSin.Name = "mnuHerSimFouSin"
        resources.ApplyResources(Me.mnuHerSimFouSin, "mnuHerSimFouSin")
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        '
        'mnuHerSimAju
        '
        Me.mnuHerSimAju.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerSimAjuSin})
        Me.mnuHerSimAju.Name = "mnuHerSimAju"
        resources.ApplyResources(Me.mnuHerSimAju, "mnuHerSimAju")
        '
        'mnuHerSimAjuSin
        '
        Me.mnuHerSimAjuSin.Name = "mnuHerSimAjuSin"
        resources.ApplyResources(Me.mnuHerSimAjuSin, "mnuHerSimAjuSin")
        '
        'mnuHerCruz
        '
        Me.mnuHerCruz.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerCruzCor, Me.mnuHerCruzDeco, Me.mnuHerCruzReg})
        Me.mnuHerCruz.Name = "mnuHerCruz"
        resources.ApplyResources(Me.mnuHerCruz, "mnuHerCruz")
        '
        'mnuHerCruzCor
        '
        Me.mnuHerCruzCor.Name = "mnuHerCruzCor"
        resources.ApplyResources(Me.mnuHerCruzCor, "mnuHerCruzCor")
        '
        'mnuHerCruzDeco
        '
        Me.mnuHerCruzDeco.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerCruzDecoErr, Me.mnuHerCruzDecoPar, Me.mnuHerCruzDecoSim})
        Me.mnuHerCruzDeco.Name = "mnuHerCruzDeco"
        resources.ApplyResources(Me.mnuHerCruzDeco, "mnuHerCruzDeco")
        '
        'mnuHerCruzDecoErr
        '
        Me.mnuHerCruzDecoErr.Name = "mnuHerCruzDecoErr"
        resources.ApplyResources(Me.mnuHerCruzDecoErr, "mnuHerCruzDecoErr")
        '
        'mnuHerCruzDecoPar
        '
        Me.mnuHerCruzDecoPar.Name = "mnuHerCruzDecoPar"
        resources.ApplyResources(Me.mnuHerCruzDecoPar, "mnuHerCruzDecoPar")
        '
        'mnuHerCruzDecoSim
        '
        Me.mnuHerCruzDecoSim.Name = "mnuHerCruzDecoSim"
        resources.ApplyResources(Me.mnuHerCruzDecoSim, "mnuHerCruzDecoSim")
        '
        'mnuHerCruzReg
        '
        Me.mnuHerCruzReg.Name = "mnuHerCruzReg"
        resources.ApplyResources(Me.mnuHerCruzReg, "mnuHerCruzReg")
        '
        'mnuHerTran
        '
        Me.mnuHerTran.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerTranAju, Me.mnuHerTranSim})
        Me.mnuHerTran.Name = "mnuHerTran"
        resources.ApplyResources(Me.mnuHerTran, "mnuHerTran")
        '
        'mnuHerTranAju
        '
        Me.mnuHerTranAju.Name = "mnuHerTranAju"
        resources.ApplyResources(Me.mnuHerTranAju, "mnuHerTranAju")
        '
        'mnuHerTranSim
        '
        Me.mnuHerTranSim.Name = "mnuHerTranSim"
        resources.ApplyResources(Me.mnuHerTranSim, "mnuHerTranSim")
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'mnuHerIdioma
        '
        Me.mnuHerIdioma.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerIdioma_1, Me.mnuHerIdioma_2})
        Me.mnuHerIdioma.Name = "mnuHerIdioma"
        resources.ApplyResources(Me.mnuHerIdioma, "mnuHerIdioma")
        '
        'mnuHerIdioma_1
        '
        Me.mnuHerIdioma_1.Name = "mnuHerIdioma_1"
        resources.ApplyResources(Me.mnuHerIdioma_1, "mnuHerIdioma_1")
        '
        'mnuHerIdioma_2
        '
        Me.mnuHerIdioma_2.Name = "mnuHerIdioma_2"
        resources.ApplyResources(Me.mnuHerIdioma_2, "mnuHerIdioma_2")
        '
        'mnuVen
        '
        Me.mnuVen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVenInd, Me.ToolStripSeparator26})
        Me.mnuVen.MergeIndex = 11
        Me.mnuVen.Name = "mnuVen"
        resources.ApplyResources(Me.mnuVen, "mnuVen")
        '
        'mnuVenInd
        '
        Me.mnuVenInd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVenInd_0, Me.mnuVenInd_1, Me.mnuVenInd_2, Me.mnuVenInd_3, Me.ToolStripSeparator25, Me.mnuVenInd_4, Me.mnuVenInd_5})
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
        'mnuVenInd_3
        '
        Me.mnuVenInd_3.Name = "mnuVenInd_3"
        resources.ApplyResources(Me.mnuVenInd_3, "mnuVenInd_3")
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        resources.ApplyResources(Me.ToolStripSeparator25, "ToolStripSeparator25")
        '
        'mnuVenInd_4
        '
        Me.mnuVenInd_4.Name = "mnuVenInd_4"
        resources.ApplyResources(Me.mnuVenInd_4, "mnuVenInd_4")
        '
        'mnuVenInd_5
        '
        Me.mnuVenInd_5.Name = "mnuVenInd_5"
        resources.ApplyResources(Me.mnuVenInd_5, "mnuVenInd_5")
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        resources.ApplyResources(Me.ToolStripSeparator26, "ToolStripSeparator26")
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
        'picFondo_0
        '
        resources.ApplyResources(Me.picFondo_0, "picFondo_0")
        Me.picFondo_0.BackColor = System.Drawing.SystemColors.Control
        Me.picFondo_0.Controls.Add(Me.picLeyenda)
        Me.picFondo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.picFondo_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picFondo_0.Name = "picFondo_0"
        Me.picFondo_0.TabStop = True
        '
        'picLeyenda
        '
        Me.picLeyenda.BackColor = System.Drawing.SystemColors.Control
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
        Me.picTitulo_1.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'mnuSerVer_3
        '
        Me.mnuSerVer_3.Name = "mnuSerVer_3"
        resources.ApplyResources(Me.mnuSerVer_3, "mnuSerVer_3")
        '
        'frmGrafico
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.picLeyendaMapa)
        Me.Controls.Add(Me.picSplitter)
        Me.Controls.Add(Me.imgSplitter)
        Me.Controls.Add(Me.picFondo_0)
        Me.Controls.Add(Me.picEstado)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.picMapa)
        Me.Name = "frmGrafico"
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
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
