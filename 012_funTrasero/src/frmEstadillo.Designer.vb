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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEstadillo))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuArc = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuArcGua = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuArcConfig = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuArcConfigPag = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuArcConfigImp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuArcImp = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuArcFin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdi = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdiDat_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdiDat_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdiDat_3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEdiInc_0 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdiInc_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEdiSel_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdiSel_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHerMul = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHerExc_0 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHerExc_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHerExc_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArc, Me.mnuEdi, Me.mnuHer})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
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
        Me.mnuArcFin.Image = My.Resources.Resources._exit
        Me.mnuArcFin.Name = "mnuArcFin"
        resources.ApplyResources(Me.mnuArcFin, "mnuArcFin")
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
        Me.mnuHer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerMul, Me.ToolStripMenuItem5, Me.mnuHerExc_0, Me.mnuHerExc_1, Me.mnuHerExc_2})
        resources.ApplyResources(Me.mnuHer, "mnuHer")
        Me.mnuHer.Name = "mnuHer"
        '
        'mnuHerMul
        '
        resources.ApplyResources(Me.mnuHerMul, "mnuHerMul")
        Me.mnuHerMul.Name = "mnuHerMul"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'mnuHerExc_0
        '
        resources.ApplyResources(Me.mnuHerExc_0, "mnuHerExc_0")
        Me.mnuHerExc_0.Name = "mnuHerExc_0"
        '
        'mnuHerExc_1
        '
        Me.mnuHerExc_1.Name = "mnuHerExc_1"
        resources.ApplyResources(Me.mnuHerExc_1, "mnuHerExc_1")
        '
        'mnuHerExc_2
        '
        Me.mnuHerExc_2.Name = "mnuHerExc_2"
        resources.ApplyResources(Me.mnuHerExc_2, "mnuHerExc_2")
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'frmEstadillo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DataGridView_1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Name = "frmEstadillo"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuArc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArcGua As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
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
    Friend WithEvents mnuHerMul As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHerExc_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerExc_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerExc_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArcConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArcConfigPag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArcConfigImp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView

End Class
