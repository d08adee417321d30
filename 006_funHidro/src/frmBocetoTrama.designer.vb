<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBocetoTrama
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBocetoTrama))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.btnAceptar_0 = New System.Windows.Forms.Button()
        Me.btnAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.panPic_1 = New System.Windows.Forms.Panel()
        Me.picTrama_1 = New System.Windows.Forms.PictureBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtTrama_1 = New System.Windows.Forms.TextBox()
        Me.btnAccion_1 = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.panPic_1.SuspendLayout()
        CType(Me.picTrama_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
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
        Me.panCen.Controls.Add(Me.panPic_1)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'panPic_1
        '
        Me.panPic_1.Controls.Add(Me.picTrama_1)
        Me.panPic_1.Controls.Add(Me.Panel3)
        Me.panPic_1.Controls.Add(Me.Panel2)
        Me.panPic_1.Controls.Add(Me.Panel4)
        Me.panPic_1.Controls.Add(Me.Panel5)
        resources.ApplyResources(Me.panPic_1, "panPic_1")
        Me.panPic_1.Name = "panPic_1"
        '
        'picTrama_1
        '
        Me.picTrama_1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picTrama_1, "picTrama_1")
        Me.picTrama_1.Name = "picTrama_1"
        Me.picTrama_1.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.btnAccion_1)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtTrama_1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'txtTrama_1
        '
        Me.txtTrama_1.AcceptsReturn = True
        Me.txtTrama_1.BackColor = System.Drawing.Color.White
        Me.txtTrama_1.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtTrama_1, "txtTrama_1")
        Me.txtTrama_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTrama_1.Name = "txtTrama_1"
        '
        'btnAccion_1
        '
        Me.btnAccion_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_1, "btnAccion_1")
        Me.btnAccion_1.Name = "btnAccion_1"
        Me.btnAccion_1.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'frmBocetoTrama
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.DesdeCentro
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBocetoTrama"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.panPic_1.ResumeLayout(False)
        CType(Me.picTrama_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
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
    Friend WithEvents picTrama_1 As System.Windows.Forms.PictureBox
    Friend WithEvents panPic_1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Public WithEvents txtTrama_1 As System.Windows.Forms.TextBox
    Friend WithEvents btnAccion_1 As System.Windows.Forms.Button
End Class
