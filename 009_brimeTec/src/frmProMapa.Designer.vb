<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProMapa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProMapa))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.grpOrienta = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optOrientacion_1 = New System.Windows.Forms.RadioButton()
        Me.optOrientacion_0 = New System.Windows.Forms.RadioButton()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_0 = New System.Windows.Forms.Label()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.grpOrienta.SuspendLayout()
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
        Me.panCen.Controls.Add(Me.grpOrienta)
        Me.panCen.Controls.Add(Me.lblRotulo_1)
        Me.panCen.Controls.Add(Me.cmbDatos_1)
        Me.panCen.Controls.Add(Me.txtDatos_0)
        Me.panCen.Controls.Add(Me.lblRotulo_0)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'grpOrienta
        '
        Me.grpOrienta.BackColor = System.Drawing.Color.Transparent
        Me.grpOrienta.Controls.Add(Me.Panel1)
        Me.grpOrienta.Controls.Add(Me.optOrientacion_1)
        Me.grpOrienta.Controls.Add(Me.optOrientacion_0)
        resources.ApplyResources(Me.grpOrienta, "grpOrienta")
        Me.grpOrienta.Name = "grpOrienta"
        Me.grpOrienta.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = Global.brimeTec.My.Resources.Resources.Papel_horizontal
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'optOrientacion_1
        '
        resources.ApplyResources(Me.optOrientacion_1, "optOrientacion_1")
        Me.optOrientacion_1.Checked = True
        Me.optOrientacion_1.Name = "optOrientacion_1"
        Me.optOrientacion_1.TabStop = True
        Me.optOrientacion_1.UseVisualStyleBackColor = True
        '
        'optOrientacion_0
        '
        resources.ApplyResources(Me.optOrientacion_0, "optOrientacion_0")
        Me.optOrientacion_0.Name = "optOrientacion_0"
        Me.optOrientacion_0.UseVisualStyleBackColor = True
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'cmbDatos_1
        '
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
        'frmProMapa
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
        Me.Name = "frmProMapa"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.panCen.PerformLayout()
        Me.grpOrienta.ResumeLayout(False)
        Me.grpOrienta.PerformLayout()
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
    Friend WithEvents grpOrienta As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents optOrientacion_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optOrientacion_0 As System.Windows.Forms.RadioButton
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
End Class
