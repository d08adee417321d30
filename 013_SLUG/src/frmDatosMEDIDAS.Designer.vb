<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatosMedidas
    Inherits braraZo.ctlFormRelleno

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatosMedidas))
        Me.grpDatos = New System.Windows.Forms.GroupBox()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.panTitulo = New System.Windows.Forms.Panel()
        Me.lblIndice_7 = New System.Windows.Forms.Label()
        Me.lblIndice_6 = New System.Windows.Forms.Label()
        Me.lblIndice_5 = New System.Windows.Forms.Label()
        Me.lblIndice_4 = New System.Windows.Forms.Label()
        Me.lblIndice_3 = New System.Windows.Forms.Label()
        Me.lblIndice_2 = New System.Windows.Forms.Label()
        Me.lblIndice_1 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuSal = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.mnuPop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopInc_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopInc_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPopSel_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopSel_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.panBordeI = New System.Windows.Forms.Panel()
        Me.panBordeD = New System.Windows.Forms.Panel()
        Me.panBordeB = New System.Windows.Forms.Panel()
        Me.grpDatos.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitulo.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.mnuPop.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDatos
        '
        Me.grpDatos.BackColor = System.Drawing.Color.Transparent
        Me.grpDatos.Controls.Add(Me.DataGridView_1)
        resources.ApplyResources(Me.grpDatos, "grpDatos")
        Me.grpDatos.Name = "grpDatos"
        Me.grpDatos.TabStop = False
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'panTitulo
        '
        Me.panTitulo.BackColor = System.Drawing.Color.FromArgb(221, 236, 254)
        Me.panTitulo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panTitulo.Controls.Add(Me.lblIndice_7)
        Me.panTitulo.Controls.Add(Me.lblIndice_6)
        Me.panTitulo.Controls.Add(Me.lblIndice_5)
        Me.panTitulo.Controls.Add(Me.lblIndice_4)
        Me.panTitulo.Controls.Add(Me.lblIndice_3)
        Me.panTitulo.Controls.Add(Me.lblIndice_2)
        Me.panTitulo.Controls.Add(Me.lblIndice_1)
        resources.ApplyResources(Me.panTitulo, "panTitulo")
        Me.panTitulo.Name = "panTitulo"
        '
        'lblIndice_7
        '
        resources.ApplyResources(Me.lblIndice_7, "lblIndice_7")
        Me.lblIndice_7.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_7.ForeColor = System.Drawing.Color.Blue
        Me.lblIndice_7.Name = "lblIndice_7"
        '
        'lblIndice_6
        '
        resources.ApplyResources(Me.lblIndice_6, "lblIndice_6")
        Me.lblIndice_6.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_6.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_6.Name = "lblIndice_6"
        '
        'lblIndice_5
        '
        resources.ApplyResources(Me.lblIndice_5, "lblIndice_5")
        Me.lblIndice_5.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_5.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_5.Name = "lblIndice_5"
        '
        'lblIndice_4
        '
        resources.ApplyResources(Me.lblIndice_4, "lblIndice_4")
        Me.lblIndice_4.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_4.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_4.Name = "lblIndice_4"
        '
        'lblIndice_3
        '
        resources.ApplyResources(Me.lblIndice_3, "lblIndice_3")
        Me.lblIndice_3.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_3.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_3.Name = "lblIndice_3"
        '
        'lblIndice_2
        '
        resources.ApplyResources(Me.lblIndice_2, "lblIndice_2")
        Me.lblIndice_2.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_2.Name = "lblIndice_2"
        '
        'lblIndice_1
        '
        resources.ApplyResources(Me.lblIndice_1, "lblIndice_1")
        Me.lblIndice_1.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_1.Name = "lblIndice_1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(221, 236, 254)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSal, Me.mnuEdi, Me.mnuHer})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuSal
        '
        resources.ApplyResources(Me.mnuSal, "mnuSal")
        Me.mnuSal.Name = "mnuSal"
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
        'panBordeI
        '
        Me.panBordeI.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panBordeI, "panBordeI")
        Me.panBordeI.Name = "panBordeI"
        '
        'panBordeD
        '
        Me.panBordeD.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panBordeD, "panBordeD")
        Me.panBordeD.Name = "panBordeD"
        '
        'panBordeB
        '
        Me.panBordeB.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panBordeB, "panBordeB")
        Me.panBordeB.Name = "panBordeB"
        '
        'frmDatosMedidas
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.AliceBlue
        Me.BackColor2 = System.Drawing.Color.FromArgb(222, 248, 206)
        Me.Controls.Add(Me.grpDatos)
        Me.Controls.Add(Me.panBordeB)
        Me.Controls.Add(Me.panBordeD)
        Me.Controls.Add(Me.panBordeI)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.panTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.MaximizeBox = False
        Me.Name = "frmDatosMedidas"
        Me.grpDatos.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitulo.ResumeLayout(False)
        Me.panTitulo.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.mnuPop.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grpDatos As System.Windows.Forms.GroupBox
    Friend WithEvents panTitulo As System.Windows.Forms.Panel
    Friend WithEvents lblIndice_3 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_2 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_1 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_5 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_4 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_7 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_6 As System.Windows.Forms.Label
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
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
    Friend WithEvents mnuPop As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopInc_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopInc_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panBordeI As System.Windows.Forms.Panel
    Friend WithEvents panBordeD As System.Windows.Forms.Panel
    Friend WithEvents panBordeB As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopSel_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopSel_0 As System.Windows.Forms.ToolStripMenuItem
End Class
