<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatosPunto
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatosPunto))
        Me.panFondoFormu = New braraZo.ctlPanelRelleno()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.btnAceptar_0 = New System.Windows.Forms.Button()
        Me.btnAceptar_1 = New System.Windows.Forms.Button()
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBotones = New System.Windows.Forms.Panel()
        Me.chkPesta_2 = New System.Windows.Forms.CheckBox()
        Me.chkPesta_1 = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.chkPesta_3 = New System.Windows.Forms.CheckBox()
        Me.panFondoFormu.SuspendLayout()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panTop.SuspendLayout()
        Me.panBotones.SuspendLayout()
        Me.SuspendLayout()
        '
        'panFondoFormu
        '
        Me.panFondoFormu.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.panFondoFormu.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panFondoFormu.Controls.Add(Me.panCen)
        Me.panFondoFormu.Controls.Add(Me.panRig)
        Me.panFondoFormu.Controls.Add(Me.panLef)
        Me.panFondoFormu.Controls.Add(Me.panBot)
        Me.panFondoFormu.Controls.Add(Me.panTop)
        Me.panFondoFormu.DegradadoCentral = False
        resources.ApplyResources(Me.panFondoFormu, "panFondoFormu")
        Me.panFondoFormu.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.panFondoFormu.Name = "panFondoFormu"
        '
        'panCen
        '
        Me.panCen.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'panRig
        '
        Me.panRig.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panRig, "panRig")
        Me.panRig.Name = "panRig"
        '
        'panLef
        '
        Me.panLef.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panLef, "panLef")
        Me.panLef.Name = "panLef"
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
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        Me.panTop.Controls.Add(Me.panBotones)
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
        '
        'panBotones
        '
        Me.panBotones.BackColor = System.Drawing.Color.Transparent
        Me.panBotones.Controls.Add(Me.chkPesta_3)
        Me.panBotones.Controls.Add(Me.chkPesta_2)
        Me.panBotones.Controls.Add(Me.chkPesta_1)
        Me.panBotones.Controls.Add(Me.Panel1)
        Me.panBotones.Controls.Add(Me.Panel9)
        Me.panBotones.Controls.Add(Me.Panel8)
        resources.ApplyResources(Me.panBotones, "panBotones")
        Me.panBotones.Name = "panBotones"
        '
        'chkPesta_2
        '
        resources.ApplyResources(Me.chkPesta_2, "chkPesta_2")
        Me.chkPesta_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkPesta_2.Name = "chkPesta_2"
        Me.chkPesta_2.UseVisualStyleBackColor = True
        '
        'chkPesta_1
        '
        resources.ApplyResources(Me.chkPesta_1, "chkPesta_1")
        Me.chkPesta_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkPesta_1.Name = "chkPesta_1"
        Me.chkPesta_1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel9, "Panel9")
        Me.Panel9.Name = "Panel9"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel8, "Panel8")
        Me.Panel8.Name = "Panel8"
        '
        'chkPesta_3
        '
        resources.ApplyResources(Me.chkPesta_3, "chkPesta_3")
        Me.chkPesta_3.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkPesta_3.Name = "chkPesta_3"
        Me.chkPesta_3.UseVisualStyleBackColor = True
        '
        'frmDatosPunto
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.panFondoFormu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.IsMdiContainer = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatosPunto"
        Me.panFondoFormu.ResumeLayout(False)
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panTop.ResumeLayout(False)
        Me.panBotones.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panFondoFormu As braraZo.ctlPanelRelleno
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents btnAceptar_0 As System.Windows.Forms.Button
    Public WithEvents btnAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
    Friend WithEvents panBotones As System.Windows.Forms.Panel
    Friend WithEvents chkPesta_2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPesta_1 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkPesta_3 As System.Windows.Forms.CheckBox
End Class
