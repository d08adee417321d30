<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProProyecto
    Inherits braraZo.ctlFormRelleno

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProProyecto))
        Me.panTop = New System.Windows.Forms.Panel
        Me.lblArchi = New System.Windows.Forms.Label
        Me.panBot = New System.Windows.Forms.Panel
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.panLef = New System.Windows.Forms.Panel
        Me.panRig = New System.Windows.Forms.Panel
        Me.panCen = New System.Windows.Forms.Panel
        Me.btnListado = New System.Windows.Forms.Button
        Me.lblDatos_1 = New System.Windows.Forms.Label
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox
        Me.cmdBuscar_0 = New System.Windows.Forms.Button
        Me.lblDatos_0 = New System.Windows.Forms.Label
        Me.txtDatos_1 = New System.Windows.Forms.TextBox
        Me.lblRotulo_2 = New System.Windows.Forms.Label
        Me.lblRotulo_1 = New System.Windows.Forms.Label
        Me.picColor = New System.Windows.Forms.PictureBox
        Me.txtDatos_0 = New System.Windows.Forms.TextBox
        Me.lblRotulo_0 = New System.Windows.Forms.Label
        Me.panTop.SuspendLayout()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        CType(Me.picColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        Me.panTop.Controls.Add(Me.lblArchi)
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
        '
        'lblArchi
        '
        resources.ApplyResources(Me.lblArchi, "lblArchi")
        Me.lblArchi.BackColor = System.Drawing.Color.Transparent
        Me.lblArchi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblArchi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArchi.Name = "lblArchi"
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
        Me.panCen.Controls.Add(Me.btnListado)
        Me.panCen.Controls.Add(Me.lblDatos_1)
        Me.panCen.Controls.Add(Me.txtBuscar_0)
        Me.panCen.Controls.Add(Me.cmdBuscar_0)
        Me.panCen.Controls.Add(Me.lblDatos_0)
        Me.panCen.Controls.Add(Me.txtDatos_1)
        Me.panCen.Controls.Add(Me.lblRotulo_2)
        Me.panCen.Controls.Add(Me.lblRotulo_1)
        Me.panCen.Controls.Add(Me.picColor)
        Me.panCen.Controls.Add(Me.txtDatos_0)
        Me.panCen.Controls.Add(Me.lblRotulo_0)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'btnListado
        '
        resources.ApplyResources(Me.btnListado, "btnListado")
        Me.btnListado.ForeColor = System.Drawing.Color.Red
        Me.btnListado.Name = "btnListado"
        Me.btnListado.UseVisualStyleBackColor = True
        '
        'lblDatos_1
        '
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_1.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'txtBuscar_0
        '
        Me.txtBuscar_0.AcceptsReturn = True
        Me.txtBuscar_0.BackColor = System.Drawing.Color.White
        Me.txtBuscar_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_0.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtBuscar_0, "txtBuscar_0")
        Me.txtBuscar_0.Name = "txtBuscar_0"
        Me.txtBuscar_0.ReadOnly = True
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.cmdBuscar_0, "cmdBuscar_0")
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'lblDatos_0
        '
        resources.ApplyResources(Me.lblDatos_0, "lblDatos_0")
        Me.lblDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_0.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_0.Name = "lblDatos_0"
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
        'lblRotulo_2
        '
        resources.ApplyResources(Me.lblRotulo_2, "lblRotulo_2")
        Me.lblRotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_2.Name = "lblRotulo_2"
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'picColor
        '
        Me.picColor.BackColor = System.Drawing.SystemColors.Window
        Me.picColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.picColor.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.picColor, "picColor")
        Me.picColor.Name = "picColor"
        Me.picColor.TabStop = False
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
        'frmProProyecto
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
        Me.Name = "frmProProyecto"
        Me.ShowInTaskbar = False
        Me.panTop.ResumeLayout(False)
        Me.panTop.PerformLayout()
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.panCen.PerformLayout()
        CType(Me.picColor, System.ComponentModel.ISupportInitialize).EndInit()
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
    Public WithEvents lblArchi As System.Windows.Forms.Label
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Public WithEvents picColor As System.Windows.Forms.PictureBox
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
    Public WithEvents lblDatos_1 As System.Windows.Forms.Label
    Friend WithEvents btnListado As System.Windows.Forms.Button
End Class
