<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigGrafoMuni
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
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(frmConfigGrafoMuni))
        Me.panTop = New System.Windows.Forms.Panel
        Me.panBot = New System.Windows.Forms.Panel
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.panLef = New System.Windows.Forms.Panel
        Me.panRig = New System.Windows.Forms.Panel
        Me.panCen = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkDatos_2 = New System.Windows.Forms.CheckBox
        Me.lblDatos_4 = New System.Windows.Forms.Label
        Me.txtDatos_4 = New System.Windows.Forms.TextBox
        Me.chkDatos_1 = New System.Windows.Forms.CheckBox
        Me.txtDatos_3 = New System.Windows.Forms.TextBox
        Me.lblDatos_1 = New System.Windows.Forms.Label
        Me.lblDatos_2 = New System.Windows.Forms.Label
        Me.txtDatos_2 = New System.Windows.Forms.TextBox
        Me.lblDatos_3 = New System.Windows.Forms.Label
        Me.txtDatos_1 = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.cmbDatos_0 = New System.Windows.Forms.ComboBox
        Me.lblCombo_0 = New System.Windows.Forms.Label
        Me.lblUnis_0 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.optCFIC_2 = New System.Windows.Forms.RadioButton
        Me.lblRollo_3 = New System.Windows.Forms.Label
        Me.lblRollo_2 = New System.Windows.Forms.Label
        Me.lblRollo_1 = New System.Windows.Forms.Label
        Me.optCFIC_3 = New System.Windows.Forms.RadioButton
        Me.optCFIC_1 = New System.Windows.Forms.RadioButton
        Me.chkDatos_3 = New System.Windows.Forms.CheckBox
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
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
        Me.panCen.Controls.Add(Me.GroupBox1)
        Me.panCen.Controls.Add(Me.Panel1)
        Me.panCen.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkDatos_3)
        Me.GroupBox1.Controls.Add(Me.chkDatos_2)
        Me.GroupBox1.Controls.Add(Me.lblDatos_4)
        Me.GroupBox1.Controls.Add(Me.txtDatos_4)
        Me.GroupBox1.Controls.Add(Me.chkDatos_1)
        Me.GroupBox1.Controls.Add(Me.txtDatos_3)
        Me.GroupBox1.Controls.Add(Me.lblDatos_1)
        Me.GroupBox1.Controls.Add(Me.lblDatos_2)
        Me.GroupBox1.Controls.Add(Me.txtDatos_2)
        Me.GroupBox1.Controls.Add(Me.lblDatos_3)
        Me.GroupBox1.Controls.Add(Me.txtDatos_1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkDatos_2
        '
        resources.ApplyResources(Me.chkDatos_2, "chkDatos_2")
        Me.chkDatos_2.Name = "chkDatos_2"
        Me.chkDatos_2.UseVisualStyleBackColor = True
        '
        'lblDatos_4
        '
        resources.ApplyResources(Me.lblDatos_4, "lblDatos_4")
        Me.lblDatos_4.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_4.Name = "lblDatos_4"
        '
        'txtDatos_4
        '
        Me.txtDatos_4.AcceptsReturn = True
        Me.txtDatos_4.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_4.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_4, "txtDatos_4")
        Me.txtDatos_4.Name = "txtDatos_4"
        '
        'chkDatos_1
        '
        resources.ApplyResources(Me.chkDatos_1, "chkDatos_1")
        Me.chkDatos_1.Name = "chkDatos_1"
        Me.chkDatos_1.UseVisualStyleBackColor = True
        '
        'txtDatos_3
        '
        Me.txtDatos_3.AcceptsReturn = True
        Me.txtDatos_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_3.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_3, "txtDatos_3")
        Me.txtDatos_3.Name = "txtDatos_3"
        '
        'lblDatos_1
        '
        Me.lblDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'lblDatos_2
        '
        Me.lblDatos_2.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
        Me.lblDatos_2.Name = "lblDatos_2"
        '
        'txtDatos_2
        '
        Me.txtDatos_2.AcceptsReturn = True
        Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_2, "txtDatos_2")
        Me.txtDatos_2.Name = "txtDatos_2"
        '
        'lblDatos_3
        '
        Me.lblDatos_3.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDatos_3, "lblDatos_3")
        Me.lblDatos_3.Name = "lblDatos_3"
        '
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.cmbDatos_0)
        Me.Panel1.Controls.Add(Me.lblCombo_0)
        Me.Panel1.Controls.Add(Me.lblUnis_0)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'cmbDatos_0
        '
        Me.cmbDatos_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatos_0.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDatos_0, "cmbDatos_0")
        Me.cmbDatos_0.Name = "cmbDatos_0"
        '
        'lblCombo_0
        '
        resources.ApplyResources(Me.lblCombo_0, "lblCombo_0")
        Me.lblCombo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_0.Name = "lblCombo_0"
        '
        'lblUnis_0
        '
        resources.ApplyResources(Me.lblUnis_0, "lblUnis_0")
        Me.lblUnis_0.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_0.Name = "lblUnis_0"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optCFIC_2)
        Me.GroupBox2.Controls.Add(Me.lblRollo_3)
        Me.GroupBox2.Controls.Add(Me.lblRollo_2)
        Me.GroupBox2.Controls.Add(Me.lblRollo_1)
        Me.GroupBox2.Controls.Add(Me.optCFIC_3)
        Me.GroupBox2.Controls.Add(Me.optCFIC_1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'optCFIC_2
        '
        resources.ApplyResources(Me.optCFIC_2, "optCFIC_2")
        Me.optCFIC_2.Name = "optCFIC_2"
        Me.optCFIC_2.TabStop = True
        Me.optCFIC_2.UseVisualStyleBackColor = True
        '
        'lblRollo_3
        '
        Me.lblRollo_3.BackColor = System.Drawing.Color.Transparent
        Me.lblRollo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRollo_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRollo_3, "lblRollo_3")
        Me.lblRollo_3.Name = "lblRollo_3"
        '
        'lblRollo_2
        '
        Me.lblRollo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRollo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRollo_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRollo_2, "lblRollo_2")
        Me.lblRollo_2.Name = "lblRollo_2"
        '
        'lblRollo_1
        '
        Me.lblRollo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRollo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRollo_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRollo_1, "lblRollo_1")
        Me.lblRollo_1.Name = "lblRollo_1"
        '
        'optCFIC_3
        '
        resources.ApplyResources(Me.optCFIC_3, "optCFIC_3")
        Me.optCFIC_3.Name = "optCFIC_3"
        Me.optCFIC_3.TabStop = True
        Me.optCFIC_3.UseVisualStyleBackColor = True
        '
        'optCFIC_1
        '
        resources.ApplyResources(Me.optCFIC_1, "optCFIC_1")
        Me.optCFIC_1.Name = "optCFIC_1"
        Me.optCFIC_1.TabStop = True
        Me.optCFIC_1.UseVisualStyleBackColor = True
        '
        'chkDatos_3
        '
        resources.ApplyResources(Me.chkDatos_3, "chkDatos_3")
        Me.chkDatos_3.Name = "chkDatos_3"
        Me.chkDatos_3.UseVisualStyleBackColor = True
        '
        'frmConfigGrafoMuni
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.ForwardDiagonal
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfigGrafoMuni"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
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
    Friend WithEvents cmbDatos_0 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_0 As System.Windows.Forms.Label
    Public WithEvents lblUnis_0 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents lblRollo_3 As System.Windows.Forms.Label
    Public WithEvents lblRollo_2 As System.Windows.Forms.Label
    Public WithEvents lblRollo_1 As System.Windows.Forms.Label
    Friend WithEvents optCFIC_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optCFIC_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optCFIC_1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_1 As System.Windows.Forms.Label
    Public WithEvents lblDatos_2 As System.Windows.Forms.Label
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_3 As System.Windows.Forms.Label
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDatos_1 As System.Windows.Forms.CheckBox
    Public WithEvents lblDatos_4 As System.Windows.Forms.Label
    Public WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Friend WithEvents chkDatos_2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDatos_3 As System.Windows.Forms.CheckBox

End Class
