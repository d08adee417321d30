<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCambiaCoordena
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCambiaCoordena))
        Me.panTop = New System.Windows.Forms.Panel
        Me.panBot = New System.Windows.Forms.Panel
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.panLef = New System.Windows.Forms.Panel
        Me.panRig = New System.Windows.Forms.Panel
        Me.panCen = New System.Windows.Forms.Panel
        Me.cmdOpera_1 = New System.Windows.Forms.Button
        Me.panTablaD = New System.Windows.Forms.Panel
        Me.DataGridView_2 = New System.Windows.Forms.DataGridView
        Me.panHerraTablaD = New System.Windows.Forms.Panel
        Me.lblHuso_2 = New System.Windows.Forms.Label
        Me.cmbBox_2 = New System.Windows.Forms.ComboBox
        Me.panTablaI = New System.Windows.Forms.Panel
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView
        Me.panHerraTablaI = New System.Windows.Forms.Panel
        Me.lblHuso_1 = New System.Windows.Forms.Label
        Me.cmbBox_1 = New System.Windows.Forms.ComboBox
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.panTablaD.SuspendLayout()
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panHerraTablaD.SuspendLayout()
        Me.panTablaI.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panHerraTablaI.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
        '
        'panBot
        '
        Me.panBot.BackColor = System.Drawing.Color.Transparent
        Me.panBot.Controls.Add(Me.picAceptar)
        resources.ApplyResources(Me.panBot, "panBot")
        Me.panBot.Name = "panBot"
        '
        'picAceptar
        '
        resources.ApplyResources(Me.picAceptar, "picAceptar")
        Me.picAceptar.BackColor = System.Drawing.Color.Transparent
        Me.picAceptar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picAceptar.Controls.Add(Me.bbb)
        Me.picAceptar.Controls.Add(Me.BAceptar_0)
        Me.picAceptar.Controls.Add(Me.BAceptar_1)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.TabStop = True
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
        Me.BAceptar_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.BAceptar_0, "BAceptar_0")
        Me.BAceptar_0.Name = "BAceptar_0"
        Me.BAceptar_0.UseVisualStyleBackColor = False
        '
        'BAceptar_1
        '
        Me.BAceptar_1.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.BAceptar_1, "BAceptar_1")
        Me.BAceptar_1.Name = "BAceptar_1"
        Me.BAceptar_1.UseVisualStyleBackColor = False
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
        Me.panCen.Controls.Add(Me.cmdOpera_1)
        Me.panCen.Controls.Add(Me.panTablaD)
        Me.panCen.Controls.Add(Me.panTablaI)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'cmdOpera_1
        '
        resources.ApplyResources(Me.cmdOpera_1, "cmdOpera_1")
        Me.cmdOpera_1.Name = "cmdOpera_1"
        Me.cmdOpera_1.UseVisualStyleBackColor = True
        '
        'panTablaD
        '
        Me.panTablaD.Controls.Add(Me.DataGridView_2)
        Me.panTablaD.Controls.Add(Me.panHerraTablaD)
        resources.ApplyResources(Me.panTablaD, "panTablaD")
        Me.panTablaD.Name = "panTablaD"
        '
        'DataGridView_2
        '
        Me.DataGridView_2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_2, "DataGridView_2")
        Me.DataGridView_2.Name = "DataGridView_2"
        '
        'panHerraTablaD
        '
        Me.panHerraTablaD.Controls.Add(Me.cmbBox_2)
        Me.panHerraTablaD.Controls.Add(Me.lblHuso_2)
        resources.ApplyResources(Me.panHerraTablaD, "panHerraTablaD")
        Me.panHerraTablaD.Name = "panHerraTablaD"
        '
        'lblHuso_2
        '
        resources.ApplyResources(Me.lblHuso_2, "lblHuso_2")
        Me.lblHuso_2.ForeColor = System.Drawing.Color.Maroon
        Me.lblHuso_2.Name = "lblHuso_2"
        '
        'cmbBox_2
        '
        resources.ApplyResources(Me.cmbBox_2, "cmbBox_2")
        Me.cmbBox_2.Name = "cmbBox_2"
        '
        'panTablaI
        '
        Me.panTablaI.Controls.Add(Me.DataGridView_1)
        Me.panTablaI.Controls.Add(Me.panHerraTablaI)
        resources.ApplyResources(Me.panTablaI, "panTablaI")
        Me.panTablaI.Name = "panTablaI"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'panHerraTablaI
        '
        Me.panHerraTablaI.Controls.Add(Me.cmbBox_1)
        Me.panHerraTablaI.Controls.Add(Me.lblHuso_1)
        resources.ApplyResources(Me.panHerraTablaI, "panHerraTablaI")
        Me.panHerraTablaI.Name = "panHerraTablaI"
        '
        'lblHuso_1
        '
        resources.ApplyResources(Me.lblHuso_1, "lblHuso_1")
        Me.lblHuso_1.ForeColor = System.Drawing.Color.Maroon
        Me.lblHuso_1.Name = "lblHuso_1"
        '
        'cmbBox_1
        '
        resources.ApplyResources(Me.cmbBox_1, "cmbBox_1")
        Me.cmbBox_1.Name = "cmbBox_1"
        '
        'frmCambiaCoordena
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CancelButton = Me.BAceptar_0
        Me.Controls.Add(Me.panCen)
        Me.Controls.Add(Me.panRig)
        Me.Controls.Add(Me.panLef)
        Me.Controls.Add(Me.panBot)
        Me.Controls.Add(Me.panTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCambiaCoordena"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.panTablaD.ResumeLayout(False)
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panHerraTablaD.ResumeLayout(False)
        Me.panTablaI.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panHerraTablaI.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
    Friend WithEvents panTablaI As System.Windows.Forms.Panel
    Friend WithEvents panHerraTablaI As System.Windows.Forms.Panel
    Friend WithEvents panTablaD As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_2 As System.Windows.Forms.DataGridView
    Friend WithEvents panHerraTablaD As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdOpera_1 As System.Windows.Forms.Button
    Friend WithEvents lblHuso_2 As System.Windows.Forms.Label
    Friend WithEvents cmbBox_2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblHuso_1 As System.Windows.Forms.Label
    Friend WithEvents cmbBox_1 As System.Windows.Forms.ComboBox
End Class
