<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGridDesdeTabla
    Inherits braraZo.ctlFormRelleno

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGridDesdeTabla))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.btnAccion_4 = New System.Windows.Forms.Button()
        Me.btnAccion_3 = New System.Windows.Forms.Button()
        Me.btnAccion_2 = New System.Windows.Forms.Button()
        Me.btnAccion_1 = New System.Windows.Forms.Button()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.mnuPop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopExc_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAccion_5 = New System.Windows.Forms.Button()
        Me.panTop.SuspendLayout()
        Me.panCen.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPop.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        Me.panTop.Controls.Add(Me.btnAccion_5)
        Me.panTop.Controls.Add(Me.btnAccion_4)
        Me.panTop.Controls.Add(Me.btnAccion_3)
        Me.panTop.Controls.Add(Me.btnAccion_2)
        Me.panTop.Controls.Add(Me.btnAccion_1)
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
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
        Me.panCen.Controls.Add(Me.DataGridView_1)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'mnuPop
        '
        Me.mnuPop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopExc_0})
        Me.mnuPop.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.mnuPop, "mnuPop")
        '
        'mnuPopExc_0
        '
        resources.ApplyResources(Me.mnuPopExc_0, "mnuPopExc_0")
        Me.mnuPopExc_0.Name = "mnuPopExc_0"
        '
        'btnAccion_5
        '
        Me.btnAccion_5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_5, "btnAccion_5")
        Me.btnAccion_5.Name = "btnAccion_5"
        Me.btnAccion_5.UseVisualStyleBackColor = False
        '
        'frmGridDesdeTabla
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.MinimizeBox = False
        Me.Name = "frmGridDesdeTabla"
        Me.ShowInTaskbar = False
        Me.panTop.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnAccion_1 As System.Windows.Forms.Button
    Friend WithEvents mnuPop As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopExc_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAccion_3 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_2 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_4 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_5 As System.Windows.Forms.Button

End Class
