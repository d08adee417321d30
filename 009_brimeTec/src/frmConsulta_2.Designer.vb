<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsulta_2
    Inherits braraZo.ctlFormRelleno

    'Form invalida a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsulta_2))
        Me.panTop = New System.Windows.Forms.Panel
        Me.panBot = New System.Windows.Forms.Panel
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.btnAceptar_0 = New System.Windows.Forms.Button
        Me.btnAceptar_1 = New System.Windows.Forms.Button
        Me.panLef = New System.Windows.Forms.Panel
        Me.panRig = New System.Windows.Forms.Panel
        Me.panCen = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rchText = New System.Windows.Forms.RichTextBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cmdOpera_1 = New System.Windows.Forms.Button
        Me.cmdOpera_0 = New System.Windows.Forms.Button
        Me.panBotones_1 = New System.Windows.Forms.Panel
        Me.btnOperador_11 = New System.Windows.Forms.Button
        Me.btnOperador_0 = New System.Windows.Forms.Button
        Me.btnOperador_10 = New System.Windows.Forms.Button
        Me.btnOperador_1 = New System.Windows.Forms.Button
        Me.btnOperador_9 = New System.Windows.Forms.Button
        Me.btnOperador_2 = New System.Windows.Forms.Button
        Me.btnOperador_8 = New System.Windows.Forms.Button
        Me.btnOperador_3 = New System.Windows.Forms.Button
        Me.btnOperador_7 = New System.Windows.Forms.Button
        Me.btnOperador_4 = New System.Windows.Forms.Button
        Me.btnOperador_6 = New System.Windows.Forms.Button
        Me.btnOperador_5 = New System.Windows.Forms.Button
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.panBotones_1.SuspendLayout()
        Me.Panel3.SuspendLayout()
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
        Me.panCen.Controls.Add(Me.Panel7)
        Me.panCen.Controls.Add(Me.Panel2)
        Me.panCen.Controls.Add(Me.Panel1)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'Panel7
        '
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.Name = "Panel7"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rchText)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.Panel5)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'rchText
        '
        resources.ApplyResources(Me.rchText, "rchText")
        Me.rchText.Name = "rchText"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.ListBox2)
        Me.Panel1.Controls.Add(Me.ListBox1)
        Me.Panel1.Controls.Add(Me.Panel3)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cmdOpera_1)
        Me.Panel4.Controls.Add(Me.cmdOpera_0)
        Me.Panel4.Controls.Add(Me.panBotones_1)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'cmdOpera_1
        '
        Me.cmdOpera_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.cmdOpera_1.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.cmdOpera_1.FlatAppearance.BorderSize = 2
        Me.cmdOpera_1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdOpera_1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        resources.ApplyResources(Me.cmdOpera_1, "cmdOpera_1")
        Me.cmdOpera_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.cmdOpera_1.Name = "cmdOpera_1"
        Me.cmdOpera_1.UseVisualStyleBackColor = False
        '
        'cmdOpera_0
        '
        Me.cmdOpera_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.cmdOpera_0.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.cmdOpera_0.FlatAppearance.BorderSize = 2
        Me.cmdOpera_0.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdOpera_0.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        resources.ApplyResources(Me.cmdOpera_0, "cmdOpera_0")
        Me.cmdOpera_0.ForeColor = System.Drawing.Color.DarkBlue
        Me.cmdOpera_0.Name = "cmdOpera_0"
        Me.cmdOpera_0.UseVisualStyleBackColor = False
        '
        'panBotones_1
        '
        resources.ApplyResources(Me.panBotones_1, "panBotones_1")
        Me.panBotones_1.Controls.Add(Me.btnOperador_11)
        Me.panBotones_1.Controls.Add(Me.btnOperador_0)
        Me.panBotones_1.Controls.Add(Me.btnOperador_10)
        Me.panBotones_1.Controls.Add(Me.btnOperador_1)
        Me.panBotones_1.Controls.Add(Me.btnOperador_9)
        Me.panBotones_1.Controls.Add(Me.btnOperador_2)
        Me.panBotones_1.Controls.Add(Me.btnOperador_8)
        Me.panBotones_1.Controls.Add(Me.btnOperador_3)
        Me.panBotones_1.Controls.Add(Me.btnOperador_7)
        Me.panBotones_1.Controls.Add(Me.btnOperador_4)
        Me.panBotones_1.Controls.Add(Me.btnOperador_6)
        Me.panBotones_1.Controls.Add(Me.btnOperador_5)
        Me.panBotones_1.Name = "panBotones_1"
        '
        'btnOperador_11
        '
        resources.ApplyResources(Me.btnOperador_11, "btnOperador_11")
        Me.btnOperador_11.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_11.Name = "btnOperador_11"
        Me.btnOperador_11.UseVisualStyleBackColor = True
        '
        'btnOperador_0
        '
        resources.ApplyResources(Me.btnOperador_0, "btnOperador_0")
        Me.btnOperador_0.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_0.Name = "btnOperador_0"
        Me.btnOperador_0.UseVisualStyleBackColor = True
        '
        'btnOperador_10
        '
        resources.ApplyResources(Me.btnOperador_10, "btnOperador_10")
        Me.btnOperador_10.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_10.Name = "btnOperador_10"
        Me.btnOperador_10.UseVisualStyleBackColor = True
        '
        'btnOperador_1
        '
        resources.ApplyResources(Me.btnOperador_1, "btnOperador_1")
        Me.btnOperador_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_1.Name = "btnOperador_1"
        Me.btnOperador_1.UseVisualStyleBackColor = True
        '
        'btnOperador_9
        '
        resources.ApplyResources(Me.btnOperador_9, "btnOperador_9")
        Me.btnOperador_9.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_9.Name = "btnOperador_9"
        Me.btnOperador_9.UseVisualStyleBackColor = True
        '
        'btnOperador_2
        '
        resources.ApplyResources(Me.btnOperador_2, "btnOperador_2")
        Me.btnOperador_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_2.Name = "btnOperador_2"
        Me.btnOperador_2.UseVisualStyleBackColor = True
        '
        'btnOperador_8
        '
        resources.ApplyResources(Me.btnOperador_8, "btnOperador_8")
        Me.btnOperador_8.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_8.Name = "btnOperador_8"
        Me.btnOperador_8.UseVisualStyleBackColor = True
        '
        'btnOperador_3
        '
        resources.ApplyResources(Me.btnOperador_3, "btnOperador_3")
        Me.btnOperador_3.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_3.Name = "btnOperador_3"
        Me.btnOperador_3.UseVisualStyleBackColor = True
        '
        'btnOperador_7
        '
        resources.ApplyResources(Me.btnOperador_7, "btnOperador_7")
        Me.btnOperador_7.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_7.Name = "btnOperador_7"
        Me.btnOperador_7.UseVisualStyleBackColor = True
        '
        'btnOperador_4
        '
        resources.ApplyResources(Me.btnOperador_4, "btnOperador_4")
        Me.btnOperador_4.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_4.Name = "btnOperador_4"
        Me.btnOperador_4.UseVisualStyleBackColor = True
        '
        'btnOperador_6
        '
        resources.ApplyResources(Me.btnOperador_6, "btnOperador_6")
        Me.btnOperador_6.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_6.Name = "btnOperador_6"
        Me.btnOperador_6.UseVisualStyleBackColor = True
        '
        'btnOperador_5
        '
        resources.ApplyResources(Me.btnOperador_5, "btnOperador_5")
        Me.btnOperador_5.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnOperador_5.Name = "btnOperador_5"
        Me.btnOperador_5.UseVisualStyleBackColor = True
        '
        'ListBox2
        '
        resources.ApplyResources(Me.ListBox2, "ListBox2")
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Name = "ListBox2"
        '
        'ListBox1
        '
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Name = "ListBox1"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label11)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Name = "Label1"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label11.Name = "Label11"
        '
        'frmConsulta_2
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
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConsulta_2"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.panBotones_1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents panBotones_1 As System.Windows.Forms.Panel
    Friend WithEvents btnOperador_11 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_0 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_10 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_1 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_9 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_2 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_8 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_3 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_7 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_4 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_6 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_5 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents rchText As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdOpera_0 As System.Windows.Forms.Button
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents btnAceptar_0 As System.Windows.Forms.Button
    Public WithEvents btnAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents cmdOpera_1 As System.Windows.Forms.Button
End Class
