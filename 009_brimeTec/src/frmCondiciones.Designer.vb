<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCondiciones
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCondiciones))
        Me.panTop = New System.Windows.Forms.Panel
        Me.panBot = New System.Windows.Forms.Panel
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.panLef = New System.Windows.Forms.Panel
        Me.panRig = New System.Windows.Forms.Panel
        Me.panCen = New System.Windows.Forms.Panel
        Me.cmbDatos_0 = New System.Windows.Forms.ComboBox
        Me.lblCombo_0 = New System.Windows.Forms.Label
        Me.pan_1 = New System.Windows.Forms.Panel
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox
        Me.txtDatos_0 = New System.Windows.Forms.TextBox
        Me.lblRotulo_0 = New System.Windows.Forms.Label
        Me.lblUnis_0 = New System.Windows.Forms.Label
        Me.pan_2 = New System.Windows.Forms.Panel
        Me.optEstado_0 = New System.Windows.Forms.RadioButton
        Me.optEstado_1 = New System.Windows.Forms.RadioButton
        Me.lblRotulo_1 = New System.Windows.Forms.Label
        Me.grpBox_1 = New System.Windows.Forms.GroupBox
        Me.optTipoDat_2 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_1 = New System.Windows.Forms.RadioButton
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.pan_1.SuspendLayout()
        Me.pan_2.SuspendLayout()
        Me.grpBox_1.SuspendLayout()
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
        Me.panCen.Controls.Add(Me.cmbDatos_0)
        Me.panCen.Controls.Add(Me.lblCombo_0)
        Me.panCen.Controls.Add(Me.pan_1)
        Me.panCen.Controls.Add(Me.pan_2)
        Me.panCen.Controls.Add(Me.grpBox_1)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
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
        'pan_1
        '
        Me.pan_1.Controls.Add(Me.cmbDatos_1)
        Me.pan_1.Controls.Add(Me.txtDatos_0)
        Me.pan_1.Controls.Add(Me.lblRotulo_0)
        Me.pan_1.Controls.Add(Me.lblUnis_0)
        resources.ApplyResources(Me.pan_1, "pan_1")
        Me.pan_1.Name = "pan_1"
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatos_1.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDatos_1, "cmbDatos_1")
        Me.cmbDatos_1.Name = "cmbDatos_1"
        '
        'txtDatos_0
        '
        Me.txtDatos_0.AcceptsReturn = True
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_0, "txtDatos_0")
        Me.txtDatos_0.Name = "txtDatos_0"
        '
        'lblRotulo_0
        '
        resources.ApplyResources(Me.lblRotulo_0, "lblRotulo_0")
        Me.lblRotulo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_0.Name = "lblRotulo_0"
        '
        'lblUnis_0
        '
        resources.ApplyResources(Me.lblUnis_0, "lblUnis_0")
        Me.lblUnis_0.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_0.Name = "lblUnis_0"
        '
        'pan_2
        '
        Me.pan_2.Controls.Add(Me.optEstado_0)
        Me.pan_2.Controls.Add(Me.optEstado_1)
        Me.pan_2.Controls.Add(Me.lblRotulo_1)
        resources.ApplyResources(Me.pan_2, "pan_2")
        Me.pan_2.Name = "pan_2"
        '
        'optEstado_0
        '
        resources.ApplyResources(Me.optEstado_0, "optEstado_0")
        Me.optEstado_0.Name = "optEstado_0"
        Me.optEstado_0.TabStop = True
        Me.optEstado_0.UseVisualStyleBackColor = True
        '
        'optEstado_1
        '
        resources.ApplyResources(Me.optEstado_1, "optEstado_1")
        Me.optEstado_1.Name = "optEstado_1"
        Me.optEstado_1.TabStop = True
        Me.optEstado_1.UseVisualStyleBackColor = True
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'grpBox_1
        '
        Me.grpBox_1.BackColor = System.Drawing.Color.Transparent
        Me.grpBox_1.Controls.Add(Me.optTipoDat_2)
        Me.grpBox_1.Controls.Add(Me.optTipoDat_1)
        resources.ApplyResources(Me.grpBox_1, "grpBox_1")
        Me.grpBox_1.Name = "grpBox_1"
        Me.grpBox_1.TabStop = False
        '
        'optTipoDat_2
        '
        resources.ApplyResources(Me.optTipoDat_2, "optTipoDat_2")
        Me.optTipoDat_2.Name = "optTipoDat_2"
        Me.optTipoDat_2.TabStop = True
        Me.optTipoDat_2.UseVisualStyleBackColor = True
        '
        'optTipoDat_1
        '
        resources.ApplyResources(Me.optTipoDat_1, "optTipoDat_1")
        Me.optTipoDat_1.Name = "optTipoDat_1"
        Me.optTipoDat_1.TabStop = True
        Me.optTipoDat_1.UseVisualStyleBackColor = True
        '
        'frmCondiciones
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCondiciones"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.panCen.PerformLayout()
        Me.pan_1.ResumeLayout(False)
        Me.pan_1.PerformLayout()
        Me.pan_2.ResumeLayout(False)
        Me.pan_2.PerformLayout()
        Me.grpBox_1.ResumeLayout(False)
        Me.grpBox_1.PerformLayout()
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
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
    Friend WithEvents lblUnis_0 As System.Windows.Forms.Label
    Friend WithEvents grpBox_1 As System.Windows.Forms.GroupBox
    Friend WithEvents optTipoDat_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_1 As System.Windows.Forms.RadioButton
    Friend WithEvents pan_1 As System.Windows.Forms.Panel
    Friend WithEvents pan_2 As System.Windows.Forms.Panel
    Friend WithEvents optEstado_0 As System.Windows.Forms.RadioButton
    Friend WithEvents optEstado_1 As System.Windows.Forms.RadioButton
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
End Class
