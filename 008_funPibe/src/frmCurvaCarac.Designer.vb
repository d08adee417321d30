<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCurvaCarac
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCurvaCarac))
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.GroupBox_1 = New System.Windows.Forms.GroupBox()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.cmdAccion_1 = New System.Windows.Forms.Button()
        Me.txtDatos_1 = New System.Windows.Forms.Label()
        Me.lblDatos_1 = New System.Windows.Forms.Label()
        Me.lblUnis_1 = New System.Windows.Forms.Label()
        Me.txtDatos_2 = New System.Windows.Forms.Label()
        Me.lblDatos_2 = New System.Windows.Forms.Label()
        Me.lblUnis_2 = New System.Windows.Forms.Label()
        Me.chkCandado_3 = New System.Windows.Forms.CheckBox()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.lblDatos_3 = New System.Windows.Forms.Label()
        Me.GroupBox_2 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdAccion_2 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkAccion_3 = New System.Windows.Forms.CheckBox()
        Me.cmdAccion_3 = New System.Windows.Forms.Button()
        Me.picAceptar.SuspendLayout()
        Me.GroupBox_1.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_2.SuspendLayout()
        Me.SuspendLayout()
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
        'GroupBox_1
        '
        Me.GroupBox_1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_1.Controls.Add(Me.DataGridView_1)
        Me.GroupBox_1.Controls.Add(Me.cmdAccion_1)
        resources.ApplyResources(Me.GroupBox_1, "GroupBox_1")
        Me.GroupBox_1.Name = "GroupBox_1"
        Me.GroupBox_1.TabStop = False
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'cmdAccion_1
        '
        Me.cmdAccion_1.BackColor = System.Drawing.Color.Transparent
        Me.cmdAccion_1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.cmdAccion_1, "cmdAccion_1")
        Me.cmdAccion_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccion_1.Name = "cmdAccion_1"
        Me.cmdAccion_1.UseVisualStyleBackColor = False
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
        'lblDatos_1
        '
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_1.ForeColor = System.Drawing.Color.DarkRed
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'lblUnis_1
        '
        resources.ApplyResources(Me.lblUnis_1, "lblUnis_1")
        Me.lblUnis_1.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_1.ForeColor = System.Drawing.Color.DarkRed
        Me.lblUnis_1.Name = "lblUnis_1"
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
        'lblDatos_2
        '
        resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
        Me.lblDatos_2.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_2.ForeColor = System.Drawing.Color.DarkRed
        Me.lblDatos_2.Name = "lblDatos_2"
        '
        'lblUnis_2
        '
        resources.ApplyResources(Me.lblUnis_2, "lblUnis_2")
        Me.lblUnis_2.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_2.ForeColor = System.Drawing.Color.DarkRed
        Me.lblUnis_2.Name = "lblUnis_2"
        '
        'chkCandado_3
        '
        resources.ApplyResources(Me.chkCandado_3, "chkCandado_3")
        Me.chkCandado_3.BackColor = System.Drawing.Color.Transparent
        Me.chkCandado_3.BackgroundImage = Global.funPibe.My.Resources.Resources.lock_open
        Me.chkCandado_3.Name = "chkCandado_3"
        Me.chkCandado_3.UseVisualStyleBackColor = False
        '
        'txtDatos_3
        '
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
        'GroupBox_2
        '
        Me.GroupBox_2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_2.Controls.Add(Me.Panel1)
        Me.GroupBox_2.Controls.Add(Me.cmdAccion_2)
        Me.GroupBox_2.Controls.Add(Me.lblDatos_3)
        Me.GroupBox_2.Controls.Add(Me.txtDatos_3)
        Me.GroupBox_2.Controls.Add(Me.chkCandado_3)
        Me.GroupBox_2.Controls.Add(Me.txtDatos_2)
        Me.GroupBox_2.Controls.Add(Me.lblDatos_2)
        Me.GroupBox_2.Controls.Add(Me.lblUnis_2)
        Me.GroupBox_2.Controls.Add(Me.txtDatos_1)
        Me.GroupBox_2.Controls.Add(Me.lblDatos_1)
        Me.GroupBox_2.Controls.Add(Me.lblUnis_1)
        resources.ApplyResources(Me.GroupBox_2, "GroupBox_2")
        Me.GroupBox_2.Name = "GroupBox_2"
        Me.GroupBox_2.TabStop = False
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'cmdAccion_2
        '
        Me.cmdAccion_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdAccion_2, "cmdAccion_2")
        Me.cmdAccion_2.Name = "cmdAccion_2"
        Me.cmdAccion_2.UseVisualStyleBackColor = False
        '
        'chkAccion_3
        '
        resources.ApplyResources(Me.chkAccion_3, "chkAccion_3")
        Me.chkAccion_3.BackColor = System.Drawing.Color.Transparent
        Me.chkAccion_3.Name = "chkAccion_3"
        Me.chkAccion_3.UseVisualStyleBackColor = False
        '
        'cmdAccion_3
        '
        Me.cmdAccion_3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdAccion_3, "cmdAccion_3")
        Me.cmdAccion_3.Name = "cmdAccion_3"
        Me.cmdAccion_3.UseVisualStyleBackColor = False
        '
        'frmCurvaCarac
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.cmdAccion_3)
        Me.Controls.Add(Me.chkAccion_3)
        Me.Controls.Add(Me.GroupBox_2)
        Me.Controls.Add(Me.GroupBox_1)
        Me.Controls.Add(Me.picAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCurvaCarac"
        Me.ShowInTaskbar = False
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox_1.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_2.ResumeLayout(False)
        Me.GroupBox_2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox_1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Public WithEvents cmdAccion_1 As System.Windows.Forms.Button
    Public WithEvents txtDatos_1 As System.Windows.Forms.Label
    Public WithEvents lblDatos_1 As System.Windows.Forms.Label
    Public WithEvents lblUnis_1 As System.Windows.Forms.Label
    Public WithEvents txtDatos_2 As System.Windows.Forms.Label
    Public WithEvents lblDatos_2 As System.Windows.Forms.Label
    Public WithEvents lblUnis_2 As System.Windows.Forms.Label
    Friend WithEvents chkCandado_3 As System.Windows.Forms.CheckBox
    Friend WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox_2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAccion_2 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkAccion_3 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAccion_3 As System.Windows.Forms.Button
End Class
