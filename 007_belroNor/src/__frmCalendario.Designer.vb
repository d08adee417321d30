<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class __frmCalendario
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(__frmCalendario))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.chkList_1 = New System.Windows.Forms.CheckedListBox()
        Me.panRigTop = New System.Windows.Forms.Panel()
        Me.panRigBot = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdAccion_5 = New System.Windows.Forms.Button()
        Me.cmdAccion_4 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdAccion_3 = New System.Windows.Forms.Button()
        Me.cmdAccion_2 = New System.Windows.Forms.Button()
        Me.panSepa = New System.Windows.Forms.Panel()
        Me.cmdAccion_1 = New System.Windows.Forms.Button()
        Me.panRigRig = New System.Windows.Forms.Panel()
        Me.panRigLef = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.ctlCalendario_1 = New braraZo.__ctlCalendario()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panRig.SuspendLayout()
        Me.panRigBot.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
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
        Me.panRig.Controls.Add(Me.chkList_1)
        Me.panRig.Controls.Add(Me.panRigTop)
        Me.panRig.Controls.Add(Me.panRigBot)
        Me.panRig.Controls.Add(Me.panRigRig)
        Me.panRig.Controls.Add(Me.panRigLef)
        resources.ApplyResources(Me.panRig, "panRig")
        Me.panRig.Name = "panRig"
        '
        'chkList_1
        '
        resources.ApplyResources(Me.chkList_1, "chkList_1")
        Me.chkList_1.FormattingEnabled = True
        Me.chkList_1.Name = "chkList_1"
        '
        'panRigTop
        '
        Me.panRigTop.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panRigTop, "panRigTop")
        Me.panRigTop.Name = "panRigTop"
        '
        'panRigBot
        '
        Me.panRigBot.BackColor = System.Drawing.Color.Transparent
        Me.panRigBot.Controls.Add(Me.Panel2)
        Me.panRigBot.Controls.Add(Me.Panel1)
        Me.panRigBot.Controls.Add(Me.panSepa)
        Me.panRigBot.Controls.Add(Me.cmdAccion_1)
        resources.ApplyResources(Me.panRigBot, "panRigBot")
        Me.panRigBot.Name = "panRigBot"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdAccion_5)
        Me.Panel2.Controls.Add(Me.cmdAccion_4)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'cmdAccion_5
        '
        resources.ApplyResources(Me.cmdAccion_5, "cmdAccion_5")
        Me.cmdAccion_5.Name = "cmdAccion_5"
        Me.cmdAccion_5.UseVisualStyleBackColor = True
        '
        'cmdAccion_4
        '
        resources.ApplyResources(Me.cmdAccion_4, "cmdAccion_4")
        Me.cmdAccion_4.Name = "cmdAccion_4"
        Me.cmdAccion_4.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdAccion_3)
        Me.Panel1.Controls.Add(Me.cmdAccion_2)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'cmdAccion_3
        '
        resources.ApplyResources(Me.cmdAccion_3, "cmdAccion_3")
        Me.cmdAccion_3.Name = "cmdAccion_3"
        Me.cmdAccion_3.UseVisualStyleBackColor = True
        '
        'cmdAccion_2
        '
        resources.ApplyResources(Me.cmdAccion_2, "cmdAccion_2")
        Me.cmdAccion_2.Name = "cmdAccion_2"
        Me.cmdAccion_2.UseVisualStyleBackColor = True
        '
        'panSepa
        '
        resources.ApplyResources(Me.panSepa, "panSepa")
        Me.panSepa.Name = "panSepa"
        '
        'cmdAccion_1
        '
        resources.ApplyResources(Me.cmdAccion_1, "cmdAccion_1")
        Me.cmdAccion_1.Name = "cmdAccion_1"
        Me.cmdAccion_1.UseVisualStyleBackColor = True
        '
        'panRigRig
        '
        Me.panRigRig.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panRigRig, "panRigRig")
        Me.panRigRig.Name = "panRigRig"
        '
        'panRigLef
        '
        Me.panRigLef.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panRigLef, "panRigLef")
        Me.panRigLef.Name = "panRigLef"
        '
        'panCen
        '
        Me.panCen.BackColor = System.Drawing.Color.Transparent
        Me.panCen.Controls.Add(Me.ctlCalendario_1)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'ctlCalendario_1
        '
        Me.ctlCalendario_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.ctlCalendario_1, "ctlCalendario_1")
        Me.ctlCalendario_1.ForeColor = System.Drawing.Color.Blue
        Me.ctlCalendario_1.Name = "ctlCalendario_1"
        Me.ctlCalendario_1.ShowToday = False
        Me.ctlCalendario_1.ShowTodayCircle = False
        Me.ctlCalendario_1.TitleBackColor = System.Drawing.Color.SteelBlue
        Me.ctlCalendario_1.TitleForeColor = System.Drawing.Color.AliceBlue
        Me.ctlCalendario_1.TrailingForeColor = System.Drawing.Color.LightSteelBlue
        '
        '__frmCalendario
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalendario"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panRig.ResumeLayout(False)
        Me.panRigBot.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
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
    Friend WithEvents ctlCalendario_1 As braraZo.__ctlCalendario
    Friend WithEvents chkList_1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents panRigTop As System.Windows.Forms.Panel
    Friend WithEvents panRigBot As System.Windows.Forms.Panel
    Friend WithEvents panRigRig As System.Windows.Forms.Panel
    Friend WithEvents panRigLef As System.Windows.Forms.Panel
    Friend WithEvents cmdAccion_1 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdAccion_5 As System.Windows.Forms.Button
    Friend WithEvents cmdAccion_4 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdAccion_3 As System.Windows.Forms.Button
    Friend WithEvents cmdAccion_2 As System.Windows.Forms.Button
    Friend WithEvents panSepa As System.Windows.Forms.Panel
End Class
