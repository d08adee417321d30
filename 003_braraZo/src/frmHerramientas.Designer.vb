<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHerramientas
    Inherits ctlFormRelleno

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHerramientas))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.btnAceptar_0 = New System.Windows.Forms.Button()
        Me.btnAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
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
        Me.picAceptar.Controls.Add(Me.btnAceptar_0)
        Me.picAceptar.Controls.Add(Me.btnAceptar_1)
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
        'btnAceptar_0
        '
        Me.btnAceptar_0.BackColor = System.Drawing.Color.Transparent
        Me.btnAceptar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAceptar_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.btnAceptar_0, "btnAceptar_0")
        Me.btnAceptar_0.Name = "btnAceptar_0"
        Me.btnAceptar_0.UseVisualStyleBackColor = False
        '
        'btnAceptar_1
        '
        Me.btnAceptar_1.BackColor = System.Drawing.Color.Transparent
        Me.btnAceptar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAceptar_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.btnAceptar_1, "btnAceptar_1")
        Me.btnAceptar_1.Name = "btnAceptar_1"
        Me.btnAceptar_1.UseVisualStyleBackColor = False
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
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'frmHerramientas
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CancelButton = Me.btnAceptar_0
        Me.Controls.Add(Me.panCen)
        Me.Controls.Add(Me.panRig)
        Me.Controls.Add(Me.panLef)
        Me.Controls.Add(Me.panBot)
        Me.Controls.Add(Me.panTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHerramientas"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.ResumeLayout(False)

End Sub

    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents btnAceptar_0 As System.Windows.Forms.Button
    Public WithEvents btnAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
End Class
