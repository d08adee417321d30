<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEstadillo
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
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEstadillo))
		Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.txtDatos_3 = New System.Windows.Forms.Label()
		Me.lblDatos_3 = New System.Windows.Forms.Label()
		Me.lblDatos_4 = New System.Windows.Forms.Label()
		Me.txtDatos_2 = New System.Windows.Forms.Label()
		Me.txtDatos_1 = New System.Windows.Forms.Label()
		Me.lblDatos_2 = New System.Windows.Forms.Label()
		Me.lblDatos_1 = New System.Windows.Forms.Label()
		Me.lblUnis_3 = New System.Windows.Forms.Label()
		Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
		Me.mnuPop = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuPopInc_0 = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuPopInc_1 = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuPopSel_1 = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuPopSel_0 = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuArc = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuArcGua = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuArcConfig = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuArcConfigPag = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuArcConfigImp = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuArcImp = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuArcFin = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuEdi = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuEdiDat_1 = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuEdiDat_2 = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuEdiDat_3 = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuEdiInc_0 = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuEdiInc_1 = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuEdiSel_1 = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuEdiSel_2 = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuHer = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuHerExc_0 = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuHerExc_1 = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuHerExc_2 = New System.Windows.Forms.ToolStripMenuItem()
		Me.DateTimePicker_1 = New System.Windows.Forms.DateTimePicker()
		Me.picPuntos = New System.Windows.Forms.Panel()
		Me.cmdOK_0 = New System.Windows.Forms.Button()
		Me.cmdOK_1 = New System.Windows.Forms.Button()
		Me.imgPuntos = New System.Windows.Forms.Panel()
		Me.MenuStrip1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.mnuPop.SuspendLayout()
		Me.picPuntos.SuspendLayout()
		Me.SuspendLayout()
		'
		'MenuStrip1
		'
		Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
		Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArc, Me.mnuEdi, Me.mnuHer})
		resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
		Me.MenuStrip1.Name = "MenuStrip1"
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
		Me.Panel1.Controls.Add(Me.txtDatos_3)
		Me.Panel1.Controls.Add(Me.lblDatos_3)
		Me.Panel1.Controls.Add(Me.lblDatos_4)
		Me.Panel1.Controls.Add(Me.txtDatos_2)
		Me.Panel1.Controls.Add(Me.txtDatos_1)
		Me.Panel1.Controls.Add(Me.lblDatos_2)
		Me.Panel1.Controls.Add(Me.lblDatos_1)
		Me.Panel1.Controls.Add(Me.lblUnis_3)
		resources.ApplyResources(Me.Panel1, "Panel1")
		Me.Panel1.Name = "Panel1"
		'
		'txtDatos_3
		'
		Me.txtDatos_3.BackColor = System.Drawing.Color.White
		Me.txtDatos_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtDatos_3.Cursor = System.Windows.Forms.Cursors.Default
		Me.txtDatos_3.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.txtDatos_3, "txtDatos_3")
		Me.txtDatos_3.Name = "txtDatos_3"
		'
		'lblDatos_3
		'
		resources.ApplyResources(Me.lblDatos_3, "lblDatos_3")
		Me.lblDatos_3.BackColor = System.Drawing.Color.Transparent
		Me.lblDatos_3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDatos_3.ForeColor = System.Drawing.Color.DarkRed
		Me.lblDatos_3.Name = "lblDatos_3"
		'
		'lblDatos_4
		'
		resources.ApplyResources(Me.lblDatos_4, "lblDatos_4")
		Me.lblDatos_4.BackColor = System.Drawing.Color.Transparent
		Me.lblDatos_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblDatos_4.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDatos_4.ForeColor = System.Drawing.Color.DarkRed
		Me.lblDatos_4.Name = "lblDatos_4"
		'
		'txtDatos_2
		'
		Me.txtDatos_2.BackColor = System.Drawing.Color.White
		Me.txtDatos_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtDatos_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.txtDatos_2.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.txtDatos_2, "txtDatos_2")
		Me.txtDatos_2.Name = "txtDatos_2"
		'
		'txtDatos_1
		'
		Me.txtDatos_1.BackColor = System.Drawing.Color.White
		Me.txtDatos_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
		Me.txtDatos_1.Name = "txtDatos_1"
		'
		'lblDatos_2
		'
		resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
		Me.lblDatos_2.BackColor = System.Drawing.Color.Transparent
		Me.lblDatos_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDatos_2.ForeColor = System.Drawing.Color.DarkRed
		Me.lblDatos_2.Name = "lblDatos_2"
		'
		'lblDatos_1
		'
		resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
		Me.lblDatos_1.BackColor = System.Drawing.Color.Transparent
		Me.lblDatos_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDatos_1.ForeColor = System.Drawing.Color.DarkRed
		Me.lblDatos_1.Name = "lblDatos_1"
		'
		'lblUnis_3
		'
		resources.ApplyResources(Me.lblUnis_3, "lblUnis_3")
		Me.lblUnis_3.BackColor = System.Drawing.Color.Transparent
		Me.lblUnis_3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUnis_3.ForeColor = System.Drawing.Color.DarkRed
		Me.lblUnis_3.Name = "lblUnis_3"
		'
		'DataGridView_1
		'
		Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
		Me.DataGridView_1.Name = "DataGridView_1"
		'
		'mnuPop
		'
		Me.mnuPop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopInc_0, Me.mnuPopInc_1, Me.ToolStripSeparator1, Me.mnuPopSel_1, Me.mnuPopSel_0})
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
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
		'
		'mnuPopSel_1
		'
		Me.mnuPopSel_1.Name = "mnuPopSel_1"
		resources.ApplyResources(Me.mnuPopSel_1, "mnuPopSel_1")
		'
		'mnuPopSel_0
		'
		Me.mnuPopSel_0.Name = "mnuPopSel_0"
		resources.ApplyResources(Me.mnuPopSel_0, "mnuPopSel_0")
		'
		'mnuArc
		'
		Me.mnuArc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArcGua, Me.ToolStripMenuItem1, Me.mnuArcConfig, Me.mnuArcImp, Me.ToolStripMenuItem2, Me.mnuArcFin})
		resources.ApplyResources(Me.mnuArc, "mnuArc")
		Me.mnuArc.Name = "mnuArc"
		'
		'mnuArcGua
		'
		resources.ApplyResources(Me.mnuArcGua, "mnuArcGua")
		Me.mnuArcGua.Name = "mnuArcGua"
		'
		'ToolStripMenuItem1
		'
		Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
		resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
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
		'mnuArcImp
		'
		resources.ApplyResources(Me.mnuArcImp, "mnuArcImp")
		Me.mnuArcImp.Name = "mnuArcImp"
		'
		'ToolStripMenuItem2
		'
		Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
		resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
		'
		'mnuArcFin
		'
		resources.ApplyResources(Me.mnuArcFin, "mnuArcFin")
		Me.mnuArcFin.Name = "mnuArcFin"
		'
		'mnuEdi
		'
		Me.mnuEdi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdiDat_1, Me.mnuEdiDat_2, Me.mnuEdiDat_3, Me.ToolStripMenuItem3, Me.mnuEdiInc_0, Me.mnuEdiInc_1, Me.ToolStripMenuItem4, Me.mnuEdiSel_1, Me.mnuEdiSel_2})
		resources.ApplyResources(Me.mnuEdi, "mnuEdi")
		Me.mnuEdi.Name = "mnuEdi"
		'
		'mnuEdiDat_1
		'
		resources.ApplyResources(Me.mnuEdiDat_1, "mnuEdiDat_1")
		Me.mnuEdiDat_1.Name = "mnuEdiDat_1"
		'
		'mnuEdiDat_2
		'
		resources.ApplyResources(Me.mnuEdiDat_2, "mnuEdiDat_2")
		Me.mnuEdiDat_2.Name = "mnuEdiDat_2"
		'
		'mnuEdiDat_3
		'
		resources.ApplyResources(Me.mnuEdiDat_3, "mnuEdiDat_3")
		Me.mnuEdiDat_3.Name = "mnuEdiDat_3"
		'
		'ToolStripMenuItem3
		'
		Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
		resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
		'
		'mnuEdiInc_0
		'
		Me.mnuEdiInc_0.Name = "mnuEdiInc_0"
		resources.ApplyResources(Me.mnuEdiInc_0, "mnuEdiInc_0")
		'
		'mnuEdiInc_1
		'
		Me.mnuEdiInc_1.Name = "mnuEdiInc_1"
		resources.ApplyResources(Me.mnuEdiInc_1, "mnuEdiInc_1")
		'
		'ToolStripMenuItem4
		'
		Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
		resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
		'
		'mnuEdiSel_1
		'
		Me.mnuEdiSel_1.Name = "mnuEdiSel_1"
		resources.ApplyResources(Me.mnuEdiSel_1, "mnuEdiSel_1")
		'
		'mnuEdiSel_2
		'
		Me.mnuEdiSel_2.Name = "mnuEdiSel_2"
		resources.ApplyResources(Me.mnuEdiSel_2, "mnuEdiSel_2")
		'
		'mnuHer
		'
		Me.mnuHer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerExc_0, Me.mnuHerExc_1, Me.mnuHerExc_2})
		resources.ApplyResources(Me.mnuHer, "mnuHer")
		Me.mnuHer.Name = "mnuHer"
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
		'DateTimePicker_1
		'
		resources.ApplyResources(Me.DateTimePicker_1, "DateTimePicker_1")
		Me.DateTimePicker_1.Name = "DateTimePicker_1"
		Me.DateTimePicker_1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
		'
		'picPuntos
		'
		Me.picPuntos.BackColor = System.Drawing.SystemColors.Info
		Me.picPuntos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picPuntos.Controls.Add(Me.cmdOK_0)
		Me.picPuntos.Controls.Add(Me.DateTimePicker_1)
		Me.picPuntos.Controls.Add(Me.cmdOK_1)
		Me.picPuntos.Controls.Add(Me.imgPuntos)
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
		'frmEstadillo
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.picPuntos)
		Me.Controls.Add(Me.DataGridView_1)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.MenuStrip1)
		Me.MainMenuStrip = Me.MenuStrip1
		Me.Name = "frmEstadillo"
		Me.MenuStrip1.ResumeLayout(False)
		Me.MenuStrip1.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.mnuPop.ResumeLayout(False)
		Me.picPuntos.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
	Friend WithEvents mnuArc As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuArcGua As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuArcConfig As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuArcConfigPag As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuArcConfigImp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuArcImp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuArcFin As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEdi As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEdiDat_1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEdiDat_2 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEdiDat_3 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuEdiInc_0 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEdiInc_1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuEdiSel_1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEdiSel_2 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuHer As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuHerExc_0 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuHerExc_1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuHerExc_2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents lblDatos_2 As System.Windows.Forms.Label
	Public WithEvents lblDatos_1 As System.Windows.Forms.Label
	Public WithEvents lblDatos_4 As System.Windows.Forms.Label
	Public WithEvents txtDatos_2 As System.Windows.Forms.Label
	Public WithEvents txtDatos_1 As System.Windows.Forms.Label
	Public WithEvents txtDatos_3 As System.Windows.Forms.Label
	Public WithEvents lblDatos_3 As System.Windows.Forms.Label
	Public WithEvents lblUnis_3 As System.Windows.Forms.Label
	Friend WithEvents mnuPop As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents mnuPopInc_0 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuPopInc_1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuPopSel_1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuPopSel_0 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents DateTimePicker_1 As System.Windows.Forms.DateTimePicker
	Friend WithEvents picPuntos As System.Windows.Forms.Panel
	Friend WithEvents cmdOK_0 As System.Windows.Forms.Button
	Friend WithEvents cmdOK_1 As System.Windows.Forms.Button
	Friend WithEvents imgPuntos As System.Windows.Forms.Panel
End Class
