<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelecCroquis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelecCroquis))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.panInformacion = New System.Windows.Forms.Panel()
        Me.picMapa = New System.Windows.Forms.PictureBox()
        Me.panTitulo_2 = New System.Windows.Forms.Panel()
        Me.lblTitulo_2 = New System.Windows.Forms.Label()
        Me.panSepa = New System.Windows.Forms.Panel()
        Me.panCroquis = New System.Windows.Forms.Panel()
        Me.panCroquisTabla = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.cmdBoton_0 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdBoton_11 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_12 = New System.Windows.Forms.ToolStripButton()
        Me.cmdBoton_13 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_Flecha_1 = New System.Windows.Forms.ToolStripButton()
        Me.tsb_Flecha_2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.tsb_Flecha_3 = New System.Windows.Forms.ToolStripButton()
        Me.tsb_Flecha_4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cmbCampos = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdBoton_21 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox()
        Me.cmdBoton_22 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.panTitulo_1 = New System.Windows.Forms.Panel()
        Me.lblTitulo_1 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.panCen.SuspendLayout()
        Me.panInformacion.SuspendLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitulo_2.SuspendLayout()
        Me.panCroquis.SuspendLayout()
        Me.panCroquisTabla.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitulo_1.SuspendLayout()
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
        resources.ApplyResources(Me.panBot, "panBot")
        Me.panBot.Name = "panBot"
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
        Me.panCen.Controls.Add(Me.panInformacion)
        Me.panCen.Controls.Add(Me.panSepa)
        Me.panCen.Controls.Add(Me.panCroquis)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'panInformacion
        '
        Me.panInformacion.Controls.Add(Me.picMapa)
        Me.panInformacion.Controls.Add(Me.panTitulo_2)
        resources.ApplyResources(Me.panInformacion, "panInformacion")
        Me.panInformacion.Name = "panInformacion"
        '
        'picMapa
        '
        Me.picMapa.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picMapa, "picMapa")
        Me.picMapa.Name = "picMapa"
        Me.picMapa.TabStop = False
        '
        'panTitulo_2
        '
        Me.panTitulo_2.Controls.Add(Me.lblTitulo_2)
        resources.ApplyResources(Me.panTitulo_2, "panTitulo_2")
        Me.panTitulo_2.Name = "panTitulo_2"
        '
        'lblTitulo_2
        '
        Me.lblTitulo_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        resources.ApplyResources(Me.lblTitulo_2, "lblTitulo_2")
        Me.lblTitulo_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_2.Name = "lblTitulo_2"
        '
        'panSepa
        '
        resources.ApplyResources(Me.panSepa, "panSepa")
        Me.panSepa.Name = "panSepa"
        '
        'panCroquis
        '
        Me.panCroquis.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panCroquis.Controls.Add(Me.panCroquisTabla)
        Me.panCroquis.Controls.Add(Me.panTitulo_1)
        Me.panCroquis.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.panCroquis, "panCroquis")
        Me.panCroquis.Name = "panCroquis"
        '
        'panCroquisTabla
        '
        Me.panCroquisTabla.Controls.Add(Me.DataGridView_1)
        Me.panCroquisTabla.Controls.Add(Me.ToolStrip1)
        resources.ApplyResources(Me.panCroquisTabla, "panCroquisTabla")
        Me.panCroquisTabla.Name = "panCroquisTabla"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdBoton_0, Me.cmdBoton_1, Me.ToolStripSeparator1, Me.cmdBoton_11, Me.cmdBoton_12, Me.cmdBoton_13, Me.ToolStripSeparator2, Me.tsb_Flecha_1, Me.tsb_Flecha_2, Me.ToolStripTextBox1, Me.tsb_Flecha_3, Me.tsb_Flecha_4, Me.ToolStripSeparator3, Me.ToolStripLabel1, Me.cmbCampos, Me.ToolStripSeparator4, Me.cmdBoton_21, Me.ToolStripTextBox2, Me.cmdBoton_22, Me.ToolStripSeparator5})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'cmdBoton_0
        '
        Me.cmdBoton_0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_0, "cmdBoton_0")
        Me.cmdBoton_0.Name = "cmdBoton_0"
        '
        'cmdBoton_1
        '
        Me.cmdBoton_1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_1, "cmdBoton_1")
        Me.cmdBoton_1.Name = "cmdBoton_1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'cmdBoton_11
        '
        Me.cmdBoton_11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_11, "cmdBoton_11")
        Me.cmdBoton_11.Name = "cmdBoton_11"
        '
        'cmdBoton_12
        '
        Me.cmdBoton_12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_12, "cmdBoton_12")
        Me.cmdBoton_12.Name = "cmdBoton_12"
        '
        'cmdBoton_13
        '
        Me.cmdBoton_13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_13, "cmdBoton_13")
        Me.cmdBoton_13.Name = "cmdBoton_13"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsb_Flecha_1
        '
        Me.tsb_Flecha_1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsb_Flecha_1, "tsb_Flecha_1")
        Me.tsb_Flecha_1.Name = "tsb_Flecha_1"
        '
        'tsb_Flecha_2
        '
        Me.tsb_Flecha_2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsb_Flecha_2, "tsb_Flecha_2")
        Me.tsb_Flecha_2.Name = "tsb_Flecha_2"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        resources.ApplyResources(Me.ToolStripTextBox1, "ToolStripTextBox1")
        '
        'tsb_Flecha_3
        '
        Me.tsb_Flecha_3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsb_Flecha_3, "tsb_Flecha_3")
        Me.tsb_Flecha_3.Name = "tsb_Flecha_3"
        '
        'tsb_Flecha_4
        '
        Me.tsb_Flecha_4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsb_Flecha_4, "tsb_Flecha_4")
        Me.tsb_Flecha_4.Name = "tsb_Flecha_4"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'cmbCampos
        '
        Me.cmbCampos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCampos.Name = "cmbCampos"
        resources.ApplyResources(Me.cmbCampos, "cmbCampos")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'cmdBoton_21
        '
        Me.cmdBoton_21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_21, "cmdBoton_21")
        Me.cmdBoton_21.Name = "cmdBoton_21"
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        resources.ApplyResources(Me.ToolStripTextBox2, "ToolStripTextBox2")
        '
        'cmdBoton_22
        '
        Me.cmdBoton_22.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_22, "cmdBoton_22")
        Me.cmdBoton_22.Name = "cmdBoton_22"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'panTitulo_1
        '
        Me.panTitulo_1.Controls.Add(Me.lblTitulo_1)
        resources.ApplyResources(Me.panTitulo_1, "panTitulo_1")
        Me.panTitulo_1.Name = "panTitulo_1"
        '
        'lblTitulo_1
        '
        resources.ApplyResources(Me.lblTitulo_1, "lblTitulo_1")
        Me.lblTitulo_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_1.Name = "lblTitulo_1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'frmSelecCroquis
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
        Me.Name = "frmSelecCroquis"
        Me.ShowInTaskbar = False
        Me.panCen.ResumeLayout(False)
        Me.panInformacion.ResumeLayout(False)
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitulo_2.ResumeLayout(False)
        Me.panCroquis.ResumeLayout(False)
        Me.panCroquisTabla.ResumeLayout(False)
        Me.panCroquisTabla.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitulo_1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
    Friend WithEvents panCroquis As System.Windows.Forms.Panel
    Friend WithEvents panCroquisTabla As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents panTitulo_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_1 As System.Windows.Forms.Label
    Friend WithEvents panInformacion As System.Windows.Forms.Panel
    Friend WithEvents panTitulo_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_2 As System.Windows.Forms.Label
    Friend WithEvents panSepa As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdBoton_0 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdBoton_11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_Flecha_1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_Flecha_2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsb_Flecha_3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_Flecha_4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmbCampos As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdBoton_21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents cmdBoton_22 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents picMapa As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip

End Class
