<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColorPicker
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmColorPicker))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtRedHex = New System.Windows.Forms.TextBox()
        Me.txtAlfaHex = New System.Windows.Forms.TextBox()
        Me.txtBlueHex = New System.Windows.Forms.TextBox()
        Me.txtGreenHex = New System.Windows.Forms.TextBox()
        Me.chkBlue = New System.Windows.Forms.CheckBox()
        Me.chkGreen = New System.Windows.Forms.CheckBox()
        Me.chkRed = New System.Windows.Forms.CheckBox()
        Me.chkAlfa = New System.Windows.Forms.CheckBox()
        Me.txtRed = New System.Windows.Forms.TextBox()
        Me.txtAlfa = New System.Windows.Forms.TextBox()
        Me.Label0 = New System.Windows.Forms.Label()
        Me.tbarAlfa = New System.Windows.Forms.TrackBar()
        Me.txtBlue = New System.Windows.Forms.TextBox()
        Me.txtGreen = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbarBlue = New System.Windows.Forms.TrackBar()
        Me.tbarGreen = New System.Windows.Forms.TrackBar()
        Me.tbarRed = New System.Windows.Forms.TrackBar()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblColor_0 = New System.Windows.Forms.Label()
        Me.lblColor_1 = New System.Windows.Forms.Label()
        Me.btn_ColorDialog = New System.Windows.Forms.Button()
        Me.txtValARGB = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtRGB = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtWebColor = New System.Windows.Forms.TextBox()
        Me.lblWebColor = New System.Windows.Forms.Label()
        Me.picColores = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        CType(Me.tbarAlfa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbarBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbarGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbarRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picAceptar.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtRedHex)
        Me.GroupBox1.Controls.Add(Me.txtAlfaHex)
        Me.GroupBox1.Controls.Add(Me.txtBlueHex)
        Me.GroupBox1.Controls.Add(Me.txtGreenHex)
        Me.GroupBox1.Controls.Add(Me.chkBlue)
        Me.GroupBox1.Controls.Add(Me.chkGreen)
        Me.GroupBox1.Controls.Add(Me.chkRed)
        Me.GroupBox1.Controls.Add(Me.chkAlfa)
        Me.GroupBox1.Controls.Add(Me.txtRed)
        Me.GroupBox1.Controls.Add(Me.txtAlfa)
        Me.GroupBox1.Controls.Add(Me.Label0)
        Me.GroupBox1.Controls.Add(Me.tbarAlfa)
        Me.GroupBox1.Controls.Add(Me.txtBlue)
        Me.GroupBox1.Controls.Add(Me.txtGreen)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.tbarBlue)
        Me.GroupBox1.Controls.Add(Me.tbarGreen)
        Me.GroupBox1.Controls.Add(Me.tbarRed)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'txtRedHex
        '
        resources.ApplyResources(Me.txtRedHex, "txtRedHex")
        Me.txtRedHex.Name = "txtRedHex"
        '
        'txtAlfaHex
        '
        resources.ApplyResources(Me.txtAlfaHex, "txtAlfaHex")
        Me.txtAlfaHex.Name = "txtAlfaHex"
        '
        'txtBlueHex
        '
        resources.ApplyResources(Me.txtBlueHex, "txtBlueHex")
        Me.txtBlueHex.Name = "txtBlueHex"
        '
        'txtGreenHex
        '
        resources.ApplyResources(Me.txtGreenHex, "txtGreenHex")
        Me.txtGreenHex.Name = "txtGreenHex"
        '
        'chkBlue
        '
        resources.ApplyResources(Me.chkBlue, "chkBlue")
        Me.chkBlue.Name = "chkBlue"
        Me.chkBlue.UseVisualStyleBackColor = True
        '
        'chkGreen
        '
        resources.ApplyResources(Me.chkGreen, "chkGreen")
        Me.chkGreen.Name = "chkGreen"
        Me.chkGreen.UseVisualStyleBackColor = True
        '
        'chkRed
        '
        resources.ApplyResources(Me.chkRed, "chkRed")
        Me.chkRed.Name = "chkRed"
        Me.chkRed.UseVisualStyleBackColor = True
        '
        'chkAlfa
        '
        resources.ApplyResources(Me.chkAlfa, "chkAlfa")
        Me.chkAlfa.Name = "chkAlfa"
        Me.chkAlfa.UseVisualStyleBackColor = True
        '
        'txtRed
        '
        resources.ApplyResources(Me.txtRed, "txtRed")
        Me.txtRed.Name = "txtRed"
        '
        'txtAlfa
        '
        resources.ApplyResources(Me.txtAlfa, "txtAlfa")
        Me.txtAlfa.Name = "txtAlfa"
        '
        'Label0
        '
        resources.ApplyResources(Me.Label0, "Label0")
        Me.Label0.Name = "Label0"
        '
        'tbarAlfa
        '
        Me.tbarAlfa.LargeChange = 8
        resources.ApplyResources(Me.tbarAlfa, "tbarAlfa")
        Me.tbarAlfa.Maximum = 255
        Me.tbarAlfa.Name = "tbarAlfa"
        Me.tbarAlfa.TickFrequency = 17
        '
        'txtBlue
        '
        resources.ApplyResources(Me.txtBlue, "txtBlue")
        Me.txtBlue.Name = "txtBlue"
        '
        'txtGreen
        '
        resources.ApplyResources(Me.txtGreen, "txtGreen")
        Me.txtGreen.Name = "txtGreen"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbarBlue
        '
        Me.tbarBlue.LargeChange = 8
        resources.ApplyResources(Me.tbarBlue, "tbarBlue")
        Me.tbarBlue.Maximum = 255
        Me.tbarBlue.Name = "tbarBlue"
        Me.tbarBlue.TickFrequency = 17
        '
        'tbarGreen
        '
        Me.tbarGreen.LargeChange = 8
        resources.ApplyResources(Me.tbarGreen, "tbarGreen")
        Me.tbarGreen.Maximum = 255
        Me.tbarGreen.Name = "tbarGreen"
        Me.tbarGreen.TickFrequency = 17
        '
        'tbarRed
        '
        Me.tbarRed.LargeChange = 8
        resources.ApplyResources(Me.tbarRed, "tbarRed")
        Me.tbarRed.Maximum = 255
        Me.tbarRed.Name = "tbarRed"
        Me.tbarRed.TickFrequency = 17
        '
        'picAceptar
        '
        Me.picAceptar.BackColor = System.Drawing.Color.Transparent
        Me.picAceptar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picAceptar.Controls.Add(Me.bbb)
        Me.picAceptar.Controls.Add(Me.BAceptar_0)
        Me.picAceptar.Controls.Add(Me.BAceptar_1)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.picAceptar, "picAceptar")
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblColor_0)
        Me.GroupBox2.Controls.Add(Me.lblColor_1)
        Me.GroupBox2.Controls.Add(Me.btn_ColorDialog)
        Me.GroupBox2.Controls.Add(Me.txtValARGB)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtRGB)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtWebColor)
        Me.GroupBox2.Controls.Add(Me.lblWebColor)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'lblColor_0
        '
        Me.lblColor_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblColor_0, "lblColor_0")
        Me.lblColor_0.Name = "lblColor_0"
        '
        'lblColor_1
        '
        Me.lblColor_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblColor_1, "lblColor_1")
        Me.lblColor_1.Name = "lblColor_1"
        '
        'btn_ColorDialog
        '
        Me.btn_ColorDialog.BackColor = System.Drawing.Color.Transparent
        Me.btn_ColorDialog.Cursor = System.Windows.Forms.Cursors.Default
        Me.btn_ColorDialog.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.btn_ColorDialog, "btn_ColorDialog")
        Me.btn_ColorDialog.Name = "btn_ColorDialog"
        Me.btn_ColorDialog.UseVisualStyleBackColor = False
        '
        'txtValARGB
        '
        Me.txtValARGB.BackColor = System.Drawing.SystemColors.Info
        resources.ApplyResources(Me.txtValARGB, "txtValARGB")
        Me.txtValARGB.Name = "txtValARGB"
        Me.txtValARGB.ReadOnly = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'txtRGB
        '
        Me.txtRGB.BackColor = System.Drawing.SystemColors.Info
        resources.ApplyResources(Me.txtRGB, "txtRGB")
        Me.txtRGB.Name = "txtRGB"
        Me.txtRGB.ReadOnly = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'txtWebColor
        '
        Me.txtWebColor.BackColor = System.Drawing.SystemColors.Info
        resources.ApplyResources(Me.txtWebColor, "txtWebColor")
        Me.txtWebColor.Name = "txtWebColor"
        Me.txtWebColor.ReadOnly = True
        '
        'lblWebColor
        '
        resources.ApplyResources(Me.lblWebColor, "lblWebColor")
        Me.lblWebColor.Name = "lblWebColor"
        '
        'picColores
        '
        resources.ApplyResources(Me.picColores, "picColores")
        Me.picColores.Name = "picColores"
        '
        'frmColorPicker
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.picColores)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmColorPicker"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.tbarAlfa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbarBlue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbarGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbarRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRedHex As System.Windows.Forms.TextBox
    Friend WithEvents txtAlfaHex As System.Windows.Forms.TextBox
    Friend WithEvents txtBlueHex As System.Windows.Forms.TextBox
    Friend WithEvents txtGreenHex As System.Windows.Forms.TextBox
    Friend WithEvents chkBlue As System.Windows.Forms.CheckBox
    Friend WithEvents chkGreen As System.Windows.Forms.CheckBox
    Friend WithEvents chkRed As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlfa As System.Windows.Forms.CheckBox
    Friend WithEvents txtRed As System.Windows.Forms.TextBox
    Friend WithEvents txtAlfa As System.Windows.Forms.TextBox
    Friend WithEvents Label0 As System.Windows.Forms.Label
    Friend WithEvents tbarAlfa As System.Windows.Forms.TrackBar
    Friend WithEvents txtBlue As System.Windows.Forms.TextBox
    Friend WithEvents txtGreen As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbarBlue As System.Windows.Forms.TrackBar
    Friend WithEvents tbarGreen As System.Windows.Forms.TrackBar
    Friend WithEvents tbarRed As System.Windows.Forms.TrackBar
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtValARGB As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRGB As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtWebColor As System.Windows.Forms.TextBox
    Friend WithEvents lblWebColor As System.Windows.Forms.Label
    Friend WithEvents picColores As System.Windows.Forms.Panel
    Public WithEvents btn_ColorDialog As System.Windows.Forms.Button
    Friend WithEvents lblColor_0 As System.Windows.Forms.Label
    Friend WithEvents lblColor_1 As System.Windows.Forms.Label
End Class
