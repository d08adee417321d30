<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGraficoXY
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGraficoXY))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.picMapa = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panSup = New System.Windows.Forms.Panel()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.lblRotulo_2 = New System.Windows.Forms.Label()
        Me.lblRotulo_0 = New System.Windows.Forms.Label()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.btnExpand = New System.Windows.Forms.Button()
        Me.panPropis = New System.Windows.Forms.Panel()
        Me.panInf = New System.Windows.Forms.Panel()
        Me.Lista_0 = New braraZo.ctlCheckedListBox()
        Me.lblLista_0 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.panInfBotones = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.btnMarcar_2 = New System.Windows.Forms.Button()
        Me.btnMarcar_1 = New System.Windows.Forms.Button()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSup.SuspendLayout()
        Me.panPropis.SuspendLayout()
        Me.panInf.SuspendLayout()
        Me.panInfBotones.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripSeparator3, Me.ToolStripDropDownButton1, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator1, Me.ToolStripButton2})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        resources.ApplyResources(Me.ToolStripDropDownButton1, "ToolStripDropDownButton1")
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        '
        'ToolStripMenuItem1
        '
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'ToolStripMenuItem2
        '
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton3, "ToolStripButton3")
        Me.ToolStripButton3.Name = "ToolStripButton3"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton4, "ToolStripButton4")
        Me.ToolStripButton4.Name = "ToolStripButton4"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'picMapa
        '
        Me.picMapa.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picMapa, "picMapa")
        Me.picMapa.Name = "picMapa"
        Me.picMapa.TabStop = False
        '
        'panSup
        '
        Me.panSup.Controls.Add(Me.btnExpand)
        Me.panSup.Controls.Add(Me.txtDatos_0)
        Me.panSup.Controls.Add(Me.txtDatos_2)
        Me.panSup.Controls.Add(Me.txtDatos_1)
        Me.panSup.Controls.Add(Me.lblRotulo_0)
        Me.panSup.Controls.Add(Me.lblRotulo_2)
        Me.panSup.Controls.Add(Me.lblRotulo_1)
        resources.ApplyResources(Me.panSup, "panSup")
        Me.panSup.Name = "panSup"
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'lblRotulo_2
        '
        resources.ApplyResources(Me.lblRotulo_2, "lblRotulo_2")
        Me.lblRotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_2.Name = "lblRotulo_2"
        '
        'lblRotulo_0
        '
        resources.ApplyResources(Me.lblRotulo_0, "lblRotulo_0")
        Me.lblRotulo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_0.Name = "lblRotulo_0"
        '
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'txtDatos_2
        '
        Me.txtDatos_2.AcceptsReturn = True
        Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_2, "txtDatos_2")
        Me.txtDatos_2.Name = "txtDatos_2"
        '
        'txtDatos_0
        '
        Me.txtDatos_0.AcceptsReturn = True
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_0, "txtDatos_0")
        Me.txtDatos_0.Name = "txtDatos_0"
        '
        'btnExpand
        '
        Me.btnExpand.BackgroundImage = My.Resources.Resources.navigate_left
        resources.ApplyResources(Me.btnExpand, "btnExpand")
        Me.btnExpand.Name = "btnExpand"
        Me.btnExpand.UseVisualStyleBackColor = True
        '
        'panPropis
        '
        Me.panPropis.BackColor = System.Drawing.Color.Transparent
        Me.panPropis.Controls.Add(Me.panInf)
        Me.panPropis.Controls.Add(Me.panSup)
        resources.ApplyResources(Me.panPropis, "panPropis")
        Me.panPropis.Name = "panPropis"
        '
        'panInf
        '
        Me.panInf.Controls.Add(Me.Lista_0)
        Me.panInf.Controls.Add(Me.lblLista_0)
        Me.panInf.Controls.Add(Me.Panel2)
        Me.panInf.Controls.Add(Me.Panel1)
        Me.panInf.Controls.Add(Me.panInfBotones)
        resources.ApplyResources(Me.panInf, "panInf")
        Me.panInf.Name = "panInf"
        '
        'Lista_0
        '
        Me.Lista_0.CheckOnlyOne = False
        resources.ApplyResources(Me.Lista_0, "Lista_0")
        Me.Lista_0.FormattingEnabled = True
        Me.Lista_0.Name = "Lista_0"
        '
        'lblLista_0
        '
        Me.lblLista_0.BackColor = System.Drawing.Color.Transparent
        Me.lblLista_0.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblLista_0, "lblLista_0")
        Me.lblLista_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLista_0.Name = "lblLista_0"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'panInfBotones
        '
        Me.panInfBotones.Controls.Add(Me.picAceptar)
        resources.ApplyResources(Me.panInfBotones, "panInfBotones")
        Me.panInfBotones.Name = "panInfBotones"
        '
        'picAceptar
        '
        resources.ApplyResources(Me.picAceptar, "picAceptar")
        Me.picAceptar.BackColor = System.Drawing.Color.Transparent
        Me.picAceptar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picAceptar.Controls.Add(Me.bbb)
        Me.picAceptar.Controls.Add(Me.btnMarcar_2)
        Me.picAceptar.Controls.Add(Me.btnMarcar_1)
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
        'btnMarcar_2
        '
        Me.btnMarcar_2.BackColor = System.Drawing.Color.Transparent
        Me.btnMarcar_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMarcar_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.btnMarcar_2, "btnMarcar_2")
        Me.btnMarcar_2.Name = "btnMarcar_2"
        Me.btnMarcar_2.UseVisualStyleBackColor = False
        '
        'btnMarcar_1
        '
        Me.btnMarcar_1.BackColor = System.Drawing.Color.Transparent
        Me.btnMarcar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMarcar_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.btnMarcar_1, "btnMarcar_1")
        Me.btnMarcar_1.Name = "btnMarcar_1"
        Me.btnMarcar_1.UseVisualStyleBackColor = False
        '
        'frmGraficoXY
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.picMapa)
        Me.Controls.Add(Me.panPropis)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.Name = "frmGraficoXY"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSup.ResumeLayout(False)
        Me.panSup.PerformLayout()
        Me.panPropis.ResumeLayout(False)
        Me.panInf.ResumeLayout(False)
        Me.panInfBotones.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents picMapa As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents panSup As System.Windows.Forms.Panel
    Friend WithEvents btnExpand As System.Windows.Forms.Button
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents panPropis As System.Windows.Forms.Panel
    Friend WithEvents panInf As System.Windows.Forms.Panel
    Friend WithEvents Lista_0 As braraZo.ctlCheckedListBox
    Public WithEvents lblLista_0 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents panInfBotones As System.Windows.Forms.Panel
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents btnMarcar_2 As System.Windows.Forms.Button
    Public WithEvents btnMarcar_1 As System.Windows.Forms.Button
End Class
