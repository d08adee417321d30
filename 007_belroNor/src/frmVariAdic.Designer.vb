<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVariAdic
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVariAdic))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.lblInfo_1 = New System.Windows.Forms.Label()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.lblUnis_4 = New System.Windows.Forms.Label()
        Me.txtDatos_4 = New System.Windows.Forms.TextBox()
        Me.lblDatos_4 = New System.Windows.Forms.Label()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.lblUnis_3 = New System.Windows.Forms.Label()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.lblDatos_3 = New System.Windows.Forms.Label()
        Me.lblDatos_2 = New System.Windows.Forms.Label()
        Me.lblUnis_1 = New System.Windows.Forms.Label()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.lblDatos_1 = New System.Windows.Forms.Label()
        Me.panTop.SuspendLayout()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        Me.panTop.Controls.Add(Me.lblInfo_1)
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
        '
        'lblInfo_1
        '
        Me.lblInfo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo_1.ForeColor = System.Drawing.Color.Brown
        resources.ApplyResources(Me.lblInfo_1, "lblInfo_1")
        Me.lblInfo_1.Name = "lblInfo_1"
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
        Me.panCen.Controls.Add(Me.lblUnis_4)
        Me.panCen.Controls.Add(Me.txtDatos_4)
        Me.panCen.Controls.Add(Me.lblDatos_4)
        Me.panCen.Controls.Add(Me.txtDatos_2)
        Me.panCen.Controls.Add(Me.lblUnis_3)
        Me.panCen.Controls.Add(Me.txtDatos_3)
        Me.panCen.Controls.Add(Me.lblDatos_3)
        Me.panCen.Controls.Add(Me.lblDatos_2)
        Me.panCen.Controls.Add(Me.lblUnis_1)
        Me.panCen.Controls.Add(Me.txtDatos_1)
        Me.panCen.Controls.Add(Me.lblDatos_1)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'lblUnis_4
        '
        resources.ApplyResources(Me.lblUnis_4, "lblUnis_4")
        Me.lblUnis_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_4.Name = "lblUnis_4"
        '
        'txtDatos_4
        '
        Me.txtDatos_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtDatos_4, "txtDatos_4")
        Me.txtDatos_4.Name = "txtDatos_4"
        '
        'lblDatos_4
        '
        resources.ApplyResources(Me.lblDatos_4, "lblDatos_4")
        Me.lblDatos_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_4.Name = "lblDatos_4"
        '
        'txtDatos_2
        '
        Me.txtDatos_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtDatos_2, "txtDatos_2")
        Me.txtDatos_2.Name = "txtDatos_2"
        '
        'lblUnis_3
        '
        resources.ApplyResources(Me.lblUnis_3, "lblUnis_3")
        Me.lblUnis_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_3.Name = "lblUnis_3"
        '
        'txtDatos_3
        '
        Me.txtDatos_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtDatos_3, "txtDatos_3")
        Me.txtDatos_3.Name = "txtDatos_3"
        '
        'lblDatos_3
        '
        resources.ApplyResources(Me.lblDatos_3, "lblDatos_3")
        Me.lblDatos_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_3.Name = "lblDatos_3"
        '
        'lblDatos_2
        '
        resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
        Me.lblDatos_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_2.Name = "lblDatos_2"
        '
        'lblUnis_1
        '
        resources.ApplyResources(Me.lblUnis_1, "lblUnis_1")
        Me.lblUnis_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_1.Name = "lblUnis_1"
        '
        'txtDatos_1
        '
        Me.txtDatos_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'lblDatos_1
        '
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'frmVariAdic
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
        Me.Name = "frmVariAdic"
        Me.ShowInTaskbar = False
        Me.panTop.ResumeLayout(False)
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
    Friend WithEvents lblInfo_1 As System.Windows.Forms.Label
    Friend WithEvents lblUnis_1 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDatos_1 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_3 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_2 As System.Windows.Forms.Label
    Friend WithEvents lblUnis_4 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Friend WithEvents lblDatos_4 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Friend WithEvents lblUnis_3 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_3 As System.Windows.Forms.TextBox
End Class
