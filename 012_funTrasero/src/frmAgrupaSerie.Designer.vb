<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgrupaSerie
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgrupaSerie))
        Me.panTop = New System.Windows.Forms.Panel
        Me.panBot = New System.Windows.Forms.Panel
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.panLef = New System.Windows.Forms.Panel
        Me.panRig = New System.Windows.Forms.Panel
        Me.panCen = New System.Windows.Forms.Panel
        Me.grpSerie_2 = New System.Windows.Forms.GroupBox
        Me.lblUnis_11 = New System.Windows.Forms.Label
        Me.txtDatos_11 = New System.Windows.Forms.TextBox
        Me.lblRotulo_11 = New System.Windows.Forms.Label
        Me.txtDatos_10 = New System.Windows.Forms.TextBox
        Me.lblRotulo_10 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.optTipoDat_14 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_13 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_12 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_11 = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblFecha_12 = New System.Windows.Forms.Label
        Me.lblFecha_11 = New System.Windows.Forms.Label
        Me.DateTimePicker_12 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker_11 = New System.Windows.Forms.DateTimePicker
        Me.grpSerie_1 = New System.Windows.Forms.GroupBox
        Me.lblUnis_1 = New System.Windows.Forms.Label
        Me.txtDatos_1 = New System.Windows.Forms.TextBox
        Me.lblRotulo_1 = New System.Windows.Forms.Label
        Me.txtDatos_0 = New System.Windows.Forms.TextBox
        Me.lblRotulo_0 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.optTipoDat_4 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_3 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_2 = New System.Windows.Forms.RadioButton
        Me.optTipoDat_1 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblFecha_2 = New System.Windows.Forms.Label
        Me.lblFecha_1 = New System.Windows.Forms.Label
        Me.DateTimePicker_2 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker_1 = New System.Windows.Forms.DateTimePicker
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.grpSerie_2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grpSerie_1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.panCen.Controls.Add(Me.grpSerie_2)
        Me.panCen.Controls.Add(Me.grpSerie_1)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'grpSerie_2
        '
        Me.grpSerie_2.Controls.Add(Me.lblUnis_11)
        Me.grpSerie_2.Controls.Add(Me.txtDatos_11)
        Me.grpSerie_2.Controls.Add(Me.lblRotulo_11)
        Me.grpSerie_2.Controls.Add(Me.txtDatos_10)
        Me.grpSerie_2.Controls.Add(Me.lblRotulo_10)
        Me.grpSerie_2.Controls.Add(Me.GroupBox3)
        Me.grpSerie_2.Controls.Add(Me.GroupBox4)
        resources.ApplyResources(Me.grpSerie_2, "grpSerie_2")
        Me.grpSerie_2.Name = "grpSerie_2"
        Me.grpSerie_2.TabStop = False
        '
        'lblUnis_11
        '
        resources.ApplyResources(Me.lblUnis_11, "lblUnis_11")
        Me.lblUnis_11.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_11.Name = "lblUnis_11"
        '
        'txtDatos_11
        '
        Me.txtDatos_11.AcceptsReturn = True
        Me.txtDatos_11.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_11.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_11, "txtDatos_11")
        Me.txtDatos_11.Name = "txtDatos_11"
        '
        'lblRotulo_11
        '
        Me.lblRotulo_11.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_11.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_11, "lblRotulo_11")
        Me.lblRotulo_11.Name = "lblRotulo_11"
        '
        'txtDatos_10
        '
        Me.txtDatos_10.AcceptsReturn = True
        Me.txtDatos_10.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_10.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_10, "txtDatos_10")
        Me.txtDatos_10.Name = "txtDatos_10"
        '
        'lblRotulo_10
        '
        resources.ApplyResources(Me.lblRotulo_10, "lblRotulo_10")
        Me.lblRotulo_10.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_10.Name = "lblRotulo_10"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.optTipoDat_14)
        Me.GroupBox3.Controls.Add(Me.optTipoDat_13)
        Me.GroupBox3.Controls.Add(Me.optTipoDat_12)
        Me.GroupBox3.Controls.Add(Me.optTipoDat_11)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'optTipoDat_14
        '
        resources.ApplyResources(Me.optTipoDat_14, "optTipoDat_14")
        Me.optTipoDat_14.Name = "optTipoDat_14"
        Me.optTipoDat_14.TabStop = True
        Me.optTipoDat_14.UseVisualStyleBackColor = True
        '
        'optTipoDat_13
        '
        resources.ApplyResources(Me.optTipoDat_13, "optTipoDat_13")
        Me.optTipoDat_13.Name = "optTipoDat_13"
        Me.optTipoDat_13.TabStop = True
        Me.optTipoDat_13.UseVisualStyleBackColor = True
        '
        'optTipoDat_12
        '
        resources.ApplyResources(Me.optTipoDat_12, "optTipoDat_12")
        Me.optTipoDat_12.Name = "optTipoDat_12"
        Me.optTipoDat_12.TabStop = True
        Me.optTipoDat_12.UseVisualStyleBackColor = True
        '
        'optTipoDat_11
        '
        resources.ApplyResources(Me.optTipoDat_11, "optTipoDat_11")
        Me.optTipoDat_11.Name = "optTipoDat_11"
        Me.optTipoDat_11.TabStop = True
        Me.optTipoDat_11.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.lblFecha_12)
        Me.GroupBox4.Controls.Add(Me.lblFecha_11)
        Me.GroupBox4.Controls.Add(Me.DateTimePicker_12)
        Me.GroupBox4.Controls.Add(Me.DateTimePicker_11)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'lblFecha_12
        '
        resources.ApplyResources(Me.lblFecha_12, "lblFecha_12")
        Me.lblFecha_12.Name = "lblFecha_12"
        '
        'lblFecha_11
        '
        resources.ApplyResources(Me.lblFecha_11, "lblFecha_11")
        Me.lblFecha_11.Name = "lblFecha_11"
        '
        'DateTimePicker_12
        '
        resources.ApplyResources(Me.DateTimePicker_12, "DateTimePicker_12")
        Me.DateTimePicker_12.Name = "DateTimePicker_12"
        '
        'DateTimePicker_11
        '
        resources.ApplyResources(Me.DateTimePicker_11, "DateTimePicker_11")
        Me.DateTimePicker_11.Name = "DateTimePicker_11"
        Me.DateTimePicker_11.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'grpSerie_1
        '
        Me.grpSerie_1.Controls.Add(Me.lblUnis_1)
        Me.grpSerie_1.Controls.Add(Me.txtDatos_1)
        Me.grpSerie_1.Controls.Add(Me.lblRotulo_1)
        Me.grpSerie_1.Controls.Add(Me.txtDatos_0)
        Me.grpSerie_1.Controls.Add(Me.lblRotulo_0)
        Me.grpSerie_1.Controls.Add(Me.GroupBox2)
        Me.grpSerie_1.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.grpSerie_1, "grpSerie_1")
        Me.grpSerie_1.Name = "grpSerie_1"
        Me.grpSerie_1.TabStop = False
        '
        'lblUnis_1
        '
        resources.ApplyResources(Me.lblUnis_1, "lblUnis_1")
        Me.lblUnis_1.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_1.Name = "lblUnis_1"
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
        'lblRotulo_1
        '
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.Name = "lblRotulo_1"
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
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.optTipoDat_4)
        Me.GroupBox2.Controls.Add(Me.optTipoDat_3)
        Me.GroupBox2.Controls.Add(Me.optTipoDat_2)
        Me.GroupBox2.Controls.Add(Me.optTipoDat_1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'optTipoDat_4
        '
        resources.ApplyResources(Me.optTipoDat_4, "optTipoDat_4")
        Me.optTipoDat_4.Name = "optTipoDat_4"
        Me.optTipoDat_4.TabStop = True
        Me.optTipoDat_4.UseVisualStyleBackColor = True
        '
        'optTipoDat_3
        '
        resources.ApplyResources(Me.optTipoDat_3, "optTipoDat_3")
        Me.optTipoDat_3.Name = "optTipoDat_3"
        Me.optTipoDat_3.TabStop = True
        Me.optTipoDat_3.UseVisualStyleBackColor = True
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
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblFecha_2)
        Me.GroupBox1.Controls.Add(Me.lblFecha_1)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_2)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'lblFecha_2
        '
        resources.ApplyResources(Me.lblFecha_2, "lblFecha_2")
        Me.lblFecha_2.Name = "lblFecha_2"
        '
        'lblFecha_1
        '
        resources.ApplyResources(Me.lblFecha_1, "lblFecha_1")
        Me.lblFecha_1.Name = "lblFecha_1"
        '
        'DateTimePicker_2
        '
        resources.ApplyResources(Me.DateTimePicker_2, "DateTimePicker_2")
        Me.DateTimePicker_2.Name = "DateTimePicker_2"
        '
        'DateTimePicker_1
        '
        resources.ApplyResources(Me.DateTimePicker_1, "DateTimePicker_1")
        Me.DateTimePicker_1.Name = "DateTimePicker_1"
        Me.DateTimePicker_1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'frmAgrupaSerie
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAgrupaSerie"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.grpSerie_2.ResumeLayout(False)
        Me.grpSerie_2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.grpSerie_1.ResumeLayout(False)
        Me.grpSerie_1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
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
    Friend WithEvents grpSerie_2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpSerie_1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
    Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker_1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optTipoDat_4 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_1 As System.Windows.Forms.RadioButton
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
    Public WithEvents lblUnis_1 As System.Windows.Forms.Label
    Public WithEvents lblUnis_11 As System.Windows.Forms.Label
    Public WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_11 As System.Windows.Forms.Label
    Public WithEvents txtDatos_10 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optTipoDat_14 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_13 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_12 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_11 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha_12 As System.Windows.Forms.Label
    Friend WithEvents lblFecha_11 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_12 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker_11 As System.Windows.Forms.DateTimePicker
End Class
