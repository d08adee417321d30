<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDepPiezometria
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDepPiezometria))
        Me.panTop = New System.Windows.Forms.Panel
        Me.lblInfo = New System.Windows.Forms.Label
        Me.panBot = New System.Windows.Forms.Panel
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.panLef = New System.Windows.Forms.Panel
        Me.panRig = New System.Windows.Forms.Panel
        Me.panCen = New System.Windows.Forms.Panel
        Me.lblUnis_1 = New System.Windows.Forms.Label
        Me.txtDatos_1 = New System.Windows.Forms.TextBox
        Me.cmd_1 = New System.Windows.Forms.Button
        Me.lblDatos_1 = New System.Windows.Forms.Label
        Me.panLista = New System.Windows.Forms.Panel
        Me.lstB_1 = New System.Windows.Forms.CheckedListBox
        Me.panTop.SuspendLayout()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.panLista.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        Me.panTop.Controls.Add(Me.lblInfo)
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
        '
        'lblInfo
        '
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.ForeColor = System.Drawing.Color.Maroon
        Me.lblInfo.Name = "lblInfo"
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
        Me.picAceptar.Controls.Add(Me.BAceptar_1)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.TabStop = True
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
        Me.panCen.Controls.Add(Me.lblUnis_1)
        Me.panCen.Controls.Add(Me.txtDatos_1)
        Me.panCen.Controls.Add(Me.cmd_1)
        Me.panCen.Controls.Add(Me.lblDatos_1)
        Me.panCen.Controls.Add(Me.panLista)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'lblUnis_1
        '
        resources.ApplyResources(Me.lblUnis_1, "lblUnis_1")
        Me.lblUnis_1.Name = "lblUnis_1"
        '
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.Color.White
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'cmd_1
        '
        Me.cmd_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmd_1, "cmd_1")
        Me.cmd_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_1.Name = "cmd_1"
        Me.cmd_1.UseVisualStyleBackColor = False
        '
        'lblDatos_1
        '
        Me.lblDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_1.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'panLista
        '
        Me.panLista.Controls.Add(Me.lstB_1)
        resources.ApplyResources(Me.panLista, "panLista")
        Me.panLista.Name = "panLista"
        '
        'lstB_1
        '
        Me.lstB_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.lstB_1.CheckOnClick = True
        resources.ApplyResources(Me.lstB_1, "lstB_1")
        Me.lstB_1.FormattingEnabled = True
        Me.lstB_1.Name = "lstB_1"
        '
        'frmDepPiezometria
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDepPiezometria"
        Me.ShowInTaskbar = False
        Me.panTop.ResumeLayout(False)
        Me.panTop.PerformLayout()
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.panCen.PerformLayout()
        Me.panLista.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
    Friend WithEvents panLista As System.Windows.Forms.Panel
    Friend WithEvents lstB_1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents cmd_1 As System.Windows.Forms.Button
    Public WithEvents lblDatos_1 As System.Windows.Forms.Label
    Friend WithEvents lblUnis_1 As System.Windows.Forms.Label
End Class
