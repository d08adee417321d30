<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcaroMain_2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcaroMain_2))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.grpB_2 = New System.Windows.Forms.GroupBox()
        Me.btn_1 = New System.Windows.Forms.Button()
        Me.btn_3 = New System.Windows.Forms.Button()
        Me.btn_2 = New System.Windows.Forms.Button()
        Me.btn_0 = New System.Windows.Forms.Button()
        Me.grpB_1 = New System.Windows.Forms.GroupBox()
        Me.panCen.SuspendLayout()
        Me.grpB_2.SuspendLayout()
        Me.grpB_1.SuspendLayout()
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
        resources.ApplyResources(Me.panBot, "panBot")
        Me.panBot.Name = "panBot"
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
        Me.panCen.Controls.Add(Me.grpB_1)
        Me.panCen.Controls.Add(Me.grpB_2)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'grpB_2
        '
        Me.grpB_2.Controls.Add(Me.btn_3)
        Me.grpB_2.Controls.Add(Me.btn_2)
        resources.ApplyResources(Me.grpB_2, "grpB_2")
        Me.grpB_2.Name = "grpB_2"
        Me.grpB_2.TabStop = False
        '
        'btn_1
        '
        resources.ApplyResources(Me.btn_1, "btn_1")
        Me.btn_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btn_1.Name = "btn_1"
        Me.btn_1.UseVisualStyleBackColor = False
        '
        'btn_3
        '
        resources.ApplyResources(Me.btn_3, "btn_3")
        Me.btn_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btn_3.Name = "btn_3"
        Me.btn_3.UseVisualStyleBackColor = False
        '
        'btn_2
        '
        resources.ApplyResources(Me.btn_2, "btn_2")
        Me.btn_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btn_2.Name = "btn_2"
        Me.btn_2.UseVisualStyleBackColor = False
        '
        'btn_0
        '
        resources.ApplyResources(Me.btn_0, "btn_0")
        Me.btn_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btn_0.Name = "btn_0"
        Me.btn_0.UseVisualStyleBackColor = False
        '
        'grpB_1
        '
        Me.grpB_1.Controls.Add(Me.btn_0)
        Me.grpB_1.Controls.Add(Me.btn_1)
        resources.ApplyResources(Me.grpB_1, "grpB_1")
        Me.grpB_1.Name = "grpB_1"
        Me.grpB_1.TabStop = False
        '
        'frmAcaroMain_2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ControlBox = False
        Me.Controls.Add(Me.panCen)
        Me.Controls.Add(Me.panRig)
        Me.Controls.Add(Me.panLef)
        Me.Controls.Add(Me.panBot)
        Me.Controls.Add(Me.panTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAcaroMain_2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.panCen.ResumeLayout(False)
        Me.grpB_2.ResumeLayout(False)
        Me.grpB_1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents panTop As System.Windows.Forms.Panel
	Friend WithEvents panBot As System.Windows.Forms.Panel
	Friend WithEvents panLef As System.Windows.Forms.Panel
	Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
	Friend WithEvents grpB_2 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_3 As System.Windows.Forms.Button
    Friend WithEvents btn_2 As System.Windows.Forms.Button
    Friend WithEvents btn_1 As System.Windows.Forms.Button
    Friend WithEvents btn_0 As System.Windows.Forms.Button
    Friend WithEvents grpB_1 As System.Windows.Forms.GroupBox
End Class
