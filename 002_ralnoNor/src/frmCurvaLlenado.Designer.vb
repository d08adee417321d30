<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCurvaLlenado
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCurvaLlenado))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panHerra = New System.Windows.Forms.Panel()
        Me.btnHerra_3 = New System.Windows.Forms.Button()
        Me.btnHerra_2 = New System.Windows.Forms.Button()
        Me.btnHerra_1 = New System.Windows.Forms.Button()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.panMapa = New System.Windows.Forms.Panel()
        Me.picMapa = New System.Windows.Forms.PictureBox()
        Me.panTabla = New System.Windows.Forms.Panel()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.panHerraLeft = New System.Windows.Forms.Panel()
        Me.panHerraTop = New System.Windows.Forms.Panel()
        Me.panHerraBot = New System.Windows.Forms.Panel()
        Me.panTop.SuspendLayout()
        Me.panHerra.SuspendLayout()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.panMapa.SuspendLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTabla.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        Me.panTop.Controls.Add(Me.panHerra)
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
        '
        'panHerra
        '
        Me.panHerra.Controls.Add(Me.btnHerra_3)
        Me.panHerra.Controls.Add(Me.btnHerra_2)
        Me.panHerra.Controls.Add(Me.btnHerra_1)
        Me.panHerra.Controls.Add(Me.panHerraLeft)
        Me.panHerra.Controls.Add(Me.panHerraTop)
        Me.panHerra.Controls.Add(Me.panHerraBot)
        resources.ApplyResources(Me.panHerra, "panHerra")
        Me.panHerra.Name = "panHerra"
        '
        'btnHerra_3
        '
        resources.ApplyResources(Me.btnHerra_3, "btnHerra_3")
        Me.btnHerra_3.Name = "btnHerra_3"
        Me.btnHerra_3.UseVisualStyleBackColor = True
        '
        'btnHerra_2
        '
        resources.ApplyResources(Me.btnHerra_2, "btnHerra_2")
        Me.btnHerra_2.Name = "btnHerra_2"
        Me.btnHerra_2.UseVisualStyleBackColor = True
        '
        'btnHerra_1
        '
        resources.ApplyResources(Me.btnHerra_1, "btnHerra_1")
        Me.btnHerra_1.Name = "btnHerra_1"
        Me.btnHerra_1.UseVisualStyleBackColor = True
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
        Me.panCen.Controls.Add(Me.panMapa)
        Me.panCen.Controls.Add(Me.panTabla)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'panMapa
        '
        Me.panMapa.Controls.Add(Me.picMapa)
        resources.ApplyResources(Me.panMapa, "panMapa")
        Me.panMapa.Name = "panMapa"
        '
        'picMapa
        '
        Me.picMapa.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picMapa, "picMapa")
        Me.picMapa.Name = "picMapa"
        Me.picMapa.TabStop = False
        '
        'panTabla
        '
        Me.panTabla.Controls.Add(Me.DataGridView_1)
        resources.ApplyResources(Me.panTabla, "panTabla")
        Me.panTabla.Name = "panTabla"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'panHerraLeft
        '
        resources.ApplyResources(Me.panHerraLeft, "panHerraLeft")
        Me.panHerraLeft.Name = "panHerraLeft"
        '
        'panHerraTop
        '
        resources.ApplyResources(Me.panHerraTop, "panHerraTop")
        Me.panHerraTop.Name = "panHerraTop"
        '
        'panHerraBot
        '
        resources.ApplyResources(Me.panHerraBot, "panHerraBot")
        Me.panHerraBot.Name = "panHerraBot"
        '
        'frmCurvaLlenado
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MinimizeBox = False
        Me.Name = "frmCurvaLlenado"
        Me.ShowInTaskbar = False
        Me.panTop.ResumeLayout(False)
        Me.panHerra.ResumeLayout(False)
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.panMapa.ResumeLayout(False)
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTabla.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents panTabla As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents picMapa As System.Windows.Forms.PictureBox
    Friend WithEvents panMapa As System.Windows.Forms.Panel
    Friend WithEvents panHerra As System.Windows.Forms.Panel
    Friend WithEvents btnHerra_3 As System.Windows.Forms.Button
    Friend WithEvents btnHerra_2 As System.Windows.Forms.Button
    Friend WithEvents btnHerra_1 As System.Windows.Forms.Button
    Friend WithEvents panHerraLeft As System.Windows.Forms.Panel
    Friend WithEvents panHerraTop As System.Windows.Forms.Panel
    Friend WithEvents panHerraBot As System.Windows.Forms.Panel
End Class
