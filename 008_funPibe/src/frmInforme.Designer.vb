<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInforme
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInforme))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.pan_3 = New System.Windows.Forms.Panel()
        Me.pan_2 = New System.Windows.Forms.Panel()
        Me.pan_1 = New System.Windows.Forms.Panel()
        Me.cmdBoton_3 = New System.Windows.Forms.Button()
        Me.cmdBoton_2 = New System.Windows.Forms.Button()
        Me.cmdBoton_1 = New System.Windows.Forms.Button()
        Me.lblInforme_3 = New System.Windows.Forms.Label()
        Me.lblInforme_2 = New System.Windows.Forms.Label()
        Me.lblInforme_1 = New System.Windows.Forms.Label()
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
        Me.picAceptar.Controls.Add(Me.BAceptar_0)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.TabStop = True
        '
        'BAceptar_0
        '
        Me.BAceptar_0.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.BAceptar_0, "BAceptar_0")
        Me.BAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_0.Name = "BAceptar_0"
        Me.BAceptar_0.UseVisualStyleBackColor = False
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
        Me.panCen.Controls.Add(Me.pan_3)
        Me.panCen.Controls.Add(Me.pan_2)
        Me.panCen.Controls.Add(Me.pan_1)
        Me.panCen.Controls.Add(Me.cmdBoton_3)
        Me.panCen.Controls.Add(Me.cmdBoton_2)
        Me.panCen.Controls.Add(Me.cmdBoton_1)
        Me.panCen.Controls.Add(Me.lblInforme_3)
        Me.panCen.Controls.Add(Me.lblInforme_2)
        Me.panCen.Controls.Add(Me.lblInforme_1)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'pan_3
        '
        resources.ApplyResources(Me.pan_3, "pan_3")
        Me.pan_3.Name = "pan_3"
        '
        'pan_2
        '
        resources.ApplyResources(Me.pan_2, "pan_2")
        Me.pan_2.Name = "pan_2"
        '
        'pan_1
        '
        resources.ApplyResources(Me.pan_1, "pan_1")
        Me.pan_1.Name = "pan_1"
        '
        'cmdBoton_3
        '
        Me.cmdBoton_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.cmdBoton_3, "cmdBoton_3")
        Me.cmdBoton_3.Name = "cmdBoton_3"
        Me.cmdBoton_3.UseVisualStyleBackColor = False
        '
        'cmdBoton_2
        '
        Me.cmdBoton_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.cmdBoton_2, "cmdBoton_2")
        Me.cmdBoton_2.Name = "cmdBoton_2"
        Me.cmdBoton_2.UseVisualStyleBackColor = False
        '
        'cmdBoton_1
        '
        Me.cmdBoton_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.cmdBoton_1, "cmdBoton_1")
        Me.cmdBoton_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBoton_1.Name = "cmdBoton_1"
        Me.cmdBoton_1.UseVisualStyleBackColor = False
        '
        'lblInforme_3
        '
        resources.ApplyResources(Me.lblInforme_3, "lblInforme_3")
        Me.lblInforme_3.Name = "lblInforme_3"
        '
        'lblInforme_2
        '
        resources.ApplyResources(Me.lblInforme_2, "lblInforme_2")
        Me.lblInforme_2.Name = "lblInforme_2"
        '
        'lblInforme_1
        '
        resources.ApplyResources(Me.lblInforme_1, "lblInforme_1")
        Me.lblInforme_1.Name = "lblInforme_1"
        '
        'frmInforme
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
        Me.Name = "frmInforme"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
    Friend WithEvents lblInforme_3 As System.Windows.Forms.Label
    Friend WithEvents lblInforme_2 As System.Windows.Forms.Label
    Friend WithEvents lblInforme_1 As System.Windows.Forms.Label
    Friend WithEvents cmdBoton_3 As System.Windows.Forms.Button
    Friend WithEvents cmdBoton_2 As System.Windows.Forms.Button
    Friend WithEvents cmdBoton_1 As System.Windows.Forms.Button
    Friend WithEvents pan_3 As System.Windows.Forms.Panel
    Friend WithEvents pan_2 As System.Windows.Forms.Panel
    Friend WithEvents pan_1 As System.Windows.Forms.Panel

End Class
