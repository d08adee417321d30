Partial Class frmConsulta
    Inherits braraZo.ctlFormRelleno

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsulta))
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnOperador_11 = New System.Windows.Forms.Button()
        Me.btnOperador_10 = New System.Windows.Forms.Button()
        Me.btnOperador_9 = New System.Windows.Forms.Button()
        Me.btnOperador_8 = New System.Windows.Forms.Button()
        Me.btnOperador_7 = New System.Windows.Forms.Button()
        Me.btnOperador_6 = New System.Windows.Forms.Button()
        Me.btnOperador_5 = New System.Windows.Forms.Button()
        Me.btnOperador_4 = New System.Windows.Forms.Button()
        Me.btnOperador_3 = New System.Windows.Forms.Button()
        Me.btnOperador_2 = New System.Windows.Forms.Button()
        Me.btnOperador_1 = New System.Windows.Forms.Button()
        Me.btnOperador_0 = New System.Windows.Forms.Button()
        Me.rchText = New System.Windows.Forms.RichTextBox()
        Me.cmdOpera_0 = New System.Windows.Forms.Button()
        Me.cmdOpera_1 = New System.Windows.Forms.Button()
        Me.cmdOpera_2 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.Name = "ListBox1"
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        resources.ApplyResources(Me.ListBox2, "ListBox2")
        Me.ListBox2.Name = "ListBox2"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btnOperador_11)
        Me.GroupBox1.Controls.Add(Me.btnOperador_10)
        Me.GroupBox1.Controls.Add(Me.btnOperador_9)
        Me.GroupBox1.Controls.Add(Me.btnOperador_8)
        Me.GroupBox1.Controls.Add(Me.btnOperador_7)
        Me.GroupBox1.Controls.Add(Me.btnOperador_6)
        Me.GroupBox1.Controls.Add(Me.btnOperador_5)
        Me.GroupBox1.Controls.Add(Me.btnOperador_4)
        Me.GroupBox1.Controls.Add(Me.btnOperador_3)
        Me.GroupBox1.Controls.Add(Me.btnOperador_2)
        Me.GroupBox1.Controls.Add(Me.btnOperador_1)
        Me.GroupBox1.Controls.Add(Me.btnOperador_0)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btnOperador_11
        '
        resources.ApplyResources(Me.btnOperador_11, "btnOperador_11")
        Me.btnOperador_11.Name = "btnOperador_11"
        Me.btnOperador_11.UseVisualStyleBackColor = True
        '
        'btnOperador_10
        '
        resources.ApplyResources(Me.btnOperador_10, "btnOperador_10")
        Me.btnOperador_10.Name = "btnOperador_10"
        Me.btnOperador_10.UseVisualStyleBackColor = True
        '
        'btnOperador_9
        '
        resources.ApplyResources(Me.btnOperador_9, "btnOperador_9")
        Me.btnOperador_9.Name = "btnOperador_9"
        Me.btnOperador_9.UseVisualStyleBackColor = True
        '
        'btnOperador_8
        '
        resources.ApplyResources(Me.btnOperador_8, "btnOperador_8")
        Me.btnOperador_8.Name = "btnOperador_8"
        Me.btnOperador_8.UseVisualStyleBackColor = True
        '
        'btnOperador_7
        '
        resources.ApplyResources(Me.btnOperador_7, "btnOperador_7")
        Me.btnOperador_7.Name = "btnOperador_7"
        Me.btnOperador_7.UseVisualStyleBackColor = True
        '
        'btnOperador_6
        '
        resources.ApplyResources(Me.btnOperador_6, "btnOperador_6")
        Me.btnOperador_6.Name = "btnOperador_6"
        Me.btnOperador_6.UseVisualStyleBackColor = True
        '
        'btnOperador_5
        '
        resources.ApplyResources(Me.btnOperador_5, "btnOperador_5")
        Me.btnOperador_5.Name = "btnOperador_5"
        Me.btnOperador_5.UseVisualStyleBackColor = True
        '
        'btnOperador_4
        '
        resources.ApplyResources(Me.btnOperador_4, "btnOperador_4")
        Me.btnOperador_4.Name = "btnOperador_4"
        Me.btnOperador_4.UseVisualStyleBackColor = True
        '
        'btnOperador_3
        '
        resources.ApplyResources(Me.btnOperador_3, "btnOperador_3")
        Me.btnOperador_3.Name = "btnOperador_3"
        Me.btnOperador_3.UseVisualStyleBackColor = True
        '
        'btnOperador_2
        '
        resources.ApplyResources(Me.btnOperador_2, "btnOperador_2")
        Me.btnOperador_2.Name = "btnOperador_2"
        Me.btnOperador_2.UseVisualStyleBackColor = True
        '
        'btnOperador_1
        '
        resources.ApplyResources(Me.btnOperador_1, "btnOperador_1")
        Me.btnOperador_1.Name = "btnOperador_1"
        Me.btnOperador_1.UseVisualStyleBackColor = True
        '
        'btnOperador_0
        '
        resources.ApplyResources(Me.btnOperador_0, "btnOperador_0")
        Me.btnOperador_0.Name = "btnOperador_0"
        Me.btnOperador_0.UseVisualStyleBackColor = True
        '
        'rchText
        '
        resources.ApplyResources(Me.rchText, "rchText")
        Me.rchText.Name = "rchText"
        '
        'cmdOpera_0
        '
        Me.cmdOpera_0.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdOpera_0, "cmdOpera_0")
        Me.cmdOpera_0.Name = "cmdOpera_0"
        Me.cmdOpera_0.UseVisualStyleBackColor = False
        '
        'cmdOpera_1
        '
        Me.cmdOpera_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdOpera_1, "cmdOpera_1")
        Me.cmdOpera_1.Name = "cmdOpera_1"
        Me.cmdOpera_1.UseVisualStyleBackColor = False
        '
        'cmdOpera_2
        '
        Me.cmdOpera_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdOpera_2, "cmdOpera_2")
        Me.cmdOpera_2.Name = "cmdOpera_2"
        Me.cmdOpera_2.UseVisualStyleBackColor = False
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Name = "Label11"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'frmConsulta
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor1 = System.Drawing.Color.LightSeaGreen
        Me.BackColor2 = System.Drawing.Color.FromArgb(221, 236, 254)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmdOpera_2)
        Me.Controls.Add(Me.cmdOpera_1)
        Me.Controls.Add(Me.cmdOpera_0)
        Me.Controls.Add(Me.rchText)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.Name = "frmConsulta"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOperador_0 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOperador_11 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_10 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_9 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_8 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_7 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_6 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_5 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_4 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_3 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_2 As System.Windows.Forms.Button
    Friend WithEvents btnOperador_1 As System.Windows.Forms.Button
    Friend WithEvents rchText As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdOpera_0 As System.Windows.Forms.Button
    Friend WithEvents cmdOpera_1 As System.Windows.Forms.Button
    Friend WithEvents cmdOpera_2 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
End Class
