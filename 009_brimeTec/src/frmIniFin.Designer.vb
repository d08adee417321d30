<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIniFin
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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIniFin))
            Me.panTop = New System.Windows.Forms.Panel
            Me.panBot = New System.Windows.Forms.Panel
            Me.picAceptar = New System.Windows.Forms.Panel
            Me.bbb = New System.Windows.Forms.Button
            Me.BAceptar_0 = New System.Windows.Forms.Button
            Me.BAceptar_1 = New System.Windows.Forms.Button
            Me.panLef = New System.Windows.Forms.Panel
            Me.panRig = New System.Windows.Forms.Panel
            Me.panCen = New System.Windows.Forms.Panel
            Me.cmbDatos_2 = New System.Windows.Forms.ComboBox
            Me.lblCombo_2 = New System.Windows.Forms.Label
            Me.cmbDatos_1 = New System.Windows.Forms.ComboBox
            Me.lblCombo_1 = New System.Windows.Forms.Label
            Me.panBot.SuspendLayout()
            Me.picAceptar.SuspendLayout()
            Me.panCen.SuspendLayout()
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
            Me.panCen.Controls.Add(Me.cmbDatos_2)
            Me.panCen.Controls.Add(Me.lblCombo_2)
            Me.panCen.Controls.Add(Me.cmbDatos_1)
            Me.panCen.Controls.Add(Me.lblCombo_1)
            resources.ApplyResources(Me.panCen, "panCen")
            Me.panCen.Name = "panCen"
            '
            'cmbDatos_2
            '
            Me.cmbDatos_2.FormattingEnabled = True
            resources.ApplyResources(Me.cmbDatos_2, "cmbDatos_2")
            Me.cmbDatos_2.Name = "cmbDatos_2"
            '
            'lblCombo_2
            '
            resources.ApplyResources(Me.lblCombo_2, "lblCombo_2")
            Me.lblCombo_2.BackColor = System.Drawing.Color.Transparent
            Me.lblCombo_2.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblCombo_2.ForeColor = System.Drawing.SystemColors.ControlText
            Me.lblCombo_2.Name = "lblCombo_2"
            '
            'cmbDatos_1
            '
            Me.cmbDatos_1.FormattingEnabled = True
            resources.ApplyResources(Me.cmbDatos_1, "cmbDatos_1")
            Me.cmbDatos_1.Name = "cmbDatos_1"
            '
            'lblCombo_1
            '
            resources.ApplyResources(Me.lblCombo_1, "lblCombo_1")
            Me.lblCombo_1.BackColor = System.Drawing.Color.Transparent
            Me.lblCombo_1.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblCombo_1.ForeColor = System.Drawing.SystemColors.ControlText
            Me.lblCombo_1.Name = "lblCombo_1"
            '
            'frmIniFin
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
            Me.Name = "frmIniFin"
            Me.ShowInTaskbar = False
            Me.panBot.ResumeLayout(False)
            Me.picAceptar.ResumeLayout(False)
            Me.panCen.ResumeLayout(False)
            Me.panCen.PerformLayout()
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
    Friend WithEvents cmbDatos_2 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_2 As System.Windows.Forms.Label
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_1 As System.Windows.Forms.Label
End Class
