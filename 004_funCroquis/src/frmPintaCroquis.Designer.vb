<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPintaCroquis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPintaCroquis))
        Me.panTop = New System.Windows.Forms.Panel
        Me.panBot = New System.Windows.Forms.Panel
        Me.panLef = New System.Windows.Forms.Panel
        Me.btnAccion_7 = New System.Windows.Forms.Button
        Me.btnAccion_6 = New System.Windows.Forms.Button
        Me.btnAccion_5 = New System.Windows.Forms.Button
        Me.btnAccion_4 = New System.Windows.Forms.Button
        Me.btnAccion_3 = New System.Windows.Forms.Button
        Me.btnAccion_2 = New System.Windows.Forms.Button
        Me.btnAccion_1 = New System.Windows.Forms.Button
        Me.panRig = New System.Windows.Forms.Panel
        Me.panCen = New System.Windows.Forms.Panel
        Me.picMapa = New System.Windows.Forms.PictureBox
        Me.panLef.SuspendLayout()
        Me.panCen.SuspendLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.panLef.Controls.Add(Me.btnAccion_5)
        Me.panLef.Controls.Add(Me.btnAccion_4)
        Me.panLef.Controls.Add(Me.btnAccion_3)
        Me.panLef.Controls.Add(Me.btnAccion_7)
        Me.panLef.Controls.Add(Me.btnAccion_6)
        Me.panLef.Controls.Add(Me.btnAccion_2)
        Me.panLef.Controls.Add(Me.btnAccion_1)
        resources.ApplyResources(Me.panLef, "panLef")
        Me.panLef.Name = "panLef"
        '
        'btnAccion_7
        '
        Me.btnAccion_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        resources.ApplyResources(Me.btnAccion_7, "btnAccion_7")
        Me.btnAccion_7.Name = "btnAccion_7"
        Me.btnAccion_7.UseVisualStyleBackColor = False
        '
        'btnAccion_6
        '
        Me.btnAccion_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        resources.ApplyResources(Me.btnAccion_6, "btnAccion_6")
        Me.btnAccion_6.Name = "btnAccion_6"
        Me.btnAccion_6.UseVisualStyleBackColor = False
        '
        'btnAccion_5
        '
        Me.btnAccion_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        resources.ApplyResources(Me.btnAccion_5, "btnAccion_5")
        Me.btnAccion_5.Name = "btnAccion_5"
        Me.btnAccion_5.UseVisualStyleBackColor = False
        '
        'btnAccion_4
        '
        Me.btnAccion_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        resources.ApplyResources(Me.btnAccion_4, "btnAccion_4")
        Me.btnAccion_4.Name = "btnAccion_4"
        Me.btnAccion_4.UseVisualStyleBackColor = False
        '
        'btnAccion_3
        '
        Me.btnAccion_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        resources.ApplyResources(Me.btnAccion_3, "btnAccion_3")
        Me.btnAccion_3.Name = "btnAccion_3"
        Me.btnAccion_3.UseVisualStyleBackColor = False
        '
        'btnAccion_2
        '
        Me.btnAccion_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        resources.ApplyResources(Me.btnAccion_2, "btnAccion_2")
        Me.btnAccion_2.Name = "btnAccion_2"
        Me.btnAccion_2.UseVisualStyleBackColor = False
        '
        'btnAccion_1
        '
        Me.btnAccion_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        resources.ApplyResources(Me.btnAccion_1, "btnAccion_1")
        Me.btnAccion_1.Name = "btnAccion_1"
        Me.btnAccion_1.UseVisualStyleBackColor = False
        '
        'panRig
        '
        Me.panRig.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panRig, "panRig")
        Me.panRig.Name = "panRig"
        '
        'panCen
        '
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.BackColor = System.Drawing.Color.Transparent
        Me.panCen.Controls.Add(Me.picMapa)
        Me.panCen.Name = "panCen"
        '
        'picMapa
        '
        Me.picMapa.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picMapa, "picMapa")
        Me.picMapa.Name = "picMapa"
        Me.picMapa.TabStop = False
        '
        'frmPintaCroquis
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.panCen)
        Me.Controls.Add(Me.panRig)
        Me.Controls.Add(Me.panLef)
        Me.Controls.Add(Me.panBot)
        Me.Controls.Add(Me.panTop)
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPintaCroquis"
        Me.ShowInTaskbar = False
        Me.panLef.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
    Friend WithEvents picMapa As System.Windows.Forms.PictureBox
    Friend WithEvents btnAccion_4 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_3 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_2 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_1 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_5 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_7 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_6 As System.Windows.Forms.Button
End Class
