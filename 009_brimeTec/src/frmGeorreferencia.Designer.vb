<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeorreferencia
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeorreferencia))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.GroupBox_1 = New System.Windows.Forms.GroupBox()
        Me.lblRotulo_02 = New System.Windows.Forms.Label()
        Me.txtDatos_15 = New System.Windows.Forms.TextBox()
        Me.txtDatos_12 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_01 = New System.Windows.Forms.Label()
        Me.txtDatos_14 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_12 = New System.Windows.Forms.Label()
        Me.txtDatos_11 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_11 = New System.Windows.Forms.Label()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.GroupBox_1.SuspendLayout()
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
        Me.panCen.Controls.Add(Me.GroupBox_1)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'GroupBox_1
        '
        Me.GroupBox_1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_1.Controls.Add(Me.lblRotulo_02)
        Me.GroupBox_1.Controls.Add(Me.txtDatos_15)
        Me.GroupBox_1.Controls.Add(Me.txtDatos_12)
        Me.GroupBox_1.Controls.Add(Me.lblRotulo_01)
        Me.GroupBox_1.Controls.Add(Me.txtDatos_14)
        Me.GroupBox_1.Controls.Add(Me.lblRotulo_12)
        Me.GroupBox_1.Controls.Add(Me.txtDatos_11)
        Me.GroupBox_1.Controls.Add(Me.lblRotulo_11)
        resources.ApplyResources(Me.GroupBox_1, "GroupBox_1")
        Me.GroupBox_1.Name = "GroupBox_1"
        Me.GroupBox_1.TabStop = False
        '
        'lblRotulo_02
        '
        resources.ApplyResources(Me.lblRotulo_02, "lblRotulo_02")
        Me.lblRotulo_02.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_02.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_02.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_02.Name = "lblRotulo_02"
        '
        'txtDatos_15
        '
        Me.txtDatos_15.AcceptsReturn = True
        Me.txtDatos_15.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_15.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_15, "txtDatos_15")
        Me.txtDatos_15.Name = "txtDatos_15"
        '
        'txtDatos_12
        '
        Me.txtDatos_12.AcceptsReturn = True
        Me.txtDatos_12.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_12.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_12, "txtDatos_12")
        Me.txtDatos_12.Name = "txtDatos_12"
        '
        'lblRotulo_01
        '
        resources.ApplyResources(Me.lblRotulo_01, "lblRotulo_01")
        Me.lblRotulo_01.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_01.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_01.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_01.Name = "lblRotulo_01"
        '
        'txtDatos_14
        '
        Me.txtDatos_14.AcceptsReturn = True
        Me.txtDatos_14.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_14.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_14, "txtDatos_14")
        Me.txtDatos_14.Name = "txtDatos_14"
        '
        'lblRotulo_12
        '
        resources.ApplyResources(Me.lblRotulo_12, "lblRotulo_12")
        Me.lblRotulo_12.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_12.Name = "lblRotulo_12"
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
        resources.ApplyResources(Me.lblRotulo_11, "lblRotulo_11")
        Me.lblRotulo_11.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_11.Name = "lblRotulo_11"
        '
        'frmGeorreferencia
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGeorreferencia"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.GroupBox_1.ResumeLayout(False)
        Me.GroupBox_1.PerformLayout()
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
    Friend WithEvents GroupBox_1 As System.Windows.Forms.GroupBox
    Public WithEvents lblRotulo_02 As System.Windows.Forms.Label
    Public WithEvents txtDatos_15 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_01 As System.Windows.Forms.Label
    Public WithEvents txtDatos_14 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_12 As System.Windows.Forms.Label
    Public WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_11 As System.Windows.Forms.Label
End Class
