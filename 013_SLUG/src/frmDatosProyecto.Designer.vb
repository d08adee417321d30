<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatosProyecto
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatosProyecto))
        Me.grpTabla = New System.Windows.Forms.GroupBox
        Me.panTabla = New System.Windows.Forms.Panel
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView
        Me.panBotones = New System.Windows.Forms.Panel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.cmdBoton_11 = New System.Windows.Forms.ToolStripButton
        Me.cmdBoton_12 = New System.Windows.Forms.ToolStripButton
        Me.cmdBoton_14 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdBoton_21 = New System.Windows.Forms.ToolStripButton
        Me.grpDatos = New System.Windows.Forms.GroupBox
        Me.panFecha = New System.Windows.Forms.Panel
        Me.txtDatos_17 = New System.Windows.Forms.TextBox
        Me.txtDatos_16 = New System.Windows.Forms.TextBox
        Me.lblRotulo_18 = New System.Windows.Forms.Label
        Me.txtDatos_18 = New System.Windows.Forms.TextBox
        Me.lblRotulo_16 = New System.Windows.Forms.Label
        Me.lblRotulo_15 = New System.Windows.Forms.Label
        Me.txtDatos_15 = New System.Windows.Forms.TextBox
        Me.lblRotulo_14 = New System.Windows.Forms.Label
        Me.txtDatos_14 = New System.Windows.Forms.TextBox
        Me.lblRotulo_13 = New System.Windows.Forms.Label
        Me.txtDatos_13 = New System.Windows.Forms.TextBox
        Me.lblRotulo_11 = New System.Windows.Forms.Label
        Me.txtDatos_11 = New System.Windows.Forms.TextBox
        Me.lblRotulo_12 = New System.Windows.Forms.Label
        Me.txtDatos_12 = New System.Windows.Forms.TextBox
        Me.lblRotulo_10 = New System.Windows.Forms.Label
        Me.txtDatos_10 = New System.Windows.Forms.TextBox
        Me.lblIndice = New System.Windows.Forms.Label
        Me.panBordeI = New System.Windows.Forms.Panel
        Me.grpTabla.SuspendLayout()
        Me.panTabla.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBotones.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.grpDatos.SuspendLayout()
        Me.panFecha.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpTabla
        '
        Me.grpTabla.BackColor = System.Drawing.Color.Transparent
        Me.grpTabla.Controls.Add(Me.panTabla)
        Me.grpTabla.Controls.Add(Me.panBotones)
        Me.grpTabla.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.grpTabla, "grpTabla")
        Me.grpTabla.Name = "grpTabla"
        Me.grpTabla.TabStop = False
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
        'panBotones
        '
        Me.panBotones.Controls.Add(Me.ToolStrip1)
        resources.ApplyResources(Me.panBotones, "panBotones")
        Me.panBotones.Name = "panBotones"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(16, 15)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdBoton_11, Me.cmdBoton_12, Me.cmdBoton_14, Me.ToolStripSeparator7, Me.cmdBoton_21})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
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
        'cmdBoton_14
        '
        Me.cmdBoton_14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_14, "cmdBoton_14")
        Me.cmdBoton_14.Name = "cmdBoton_14"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'cmdBoton_21
        '
        Me.cmdBoton_21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.cmdBoton_21, "cmdBoton_21")
        Me.cmdBoton_21.Name = "cmdBoton_21"
        '
        'grpDatos
        '
        Me.grpDatos.BackColor = System.Drawing.Color.Transparent
        Me.grpDatos.Controls.Add(Me.panFecha)
        Me.grpDatos.Controls.Add(Me.lblRotulo_18)
        Me.grpDatos.Controls.Add(Me.txtDatos_18)
        Me.grpDatos.Controls.Add(Me.lblRotulo_16)
        Me.grpDatos.Controls.Add(Me.lblRotulo_15)
        Me.grpDatos.Controls.Add(Me.txtDatos_15)
        Me.grpDatos.Controls.Add(Me.lblRotulo_14)
        Me.grpDatos.Controls.Add(Me.txtDatos_14)
        Me.grpDatos.Controls.Add(Me.lblRotulo_13)
        Me.grpDatos.Controls.Add(Me.txtDatos_13)
        Me.grpDatos.Controls.Add(Me.lblRotulo_11)
        Me.grpDatos.Controls.Add(Me.txtDatos_11)
        Me.grpDatos.Controls.Add(Me.lblRotulo_12)
        Me.grpDatos.Controls.Add(Me.txtDatos_12)
        Me.grpDatos.Controls.Add(Me.lblRotulo_10)
        Me.grpDatos.Controls.Add(Me.txtDatos_10)
        Me.grpDatos.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.grpDatos, "grpDatos")
        Me.grpDatos.Name = "grpDatos"
        Me.grpDatos.TabStop = False
        '
        'panFecha
        '
        Me.panFecha.Controls.Add(Me.txtDatos_17)
        Me.panFecha.Controls.Add(Me.txtDatos_16)
        resources.ApplyResources(Me.panFecha, "panFecha")
        Me.panFecha.Name = "panFecha"
        '
        'txtDatos_17
        '
        Me.txtDatos_17.AcceptsReturn = True
        Me.txtDatos_17.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_17.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_17, "txtDatos_17")
        Me.txtDatos_17.Name = "txtDatos_17"
        '
        'txtDatos_16
        '
        Me.txtDatos_16.AcceptsReturn = True
        Me.txtDatos_16.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_16.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_16, "txtDatos_16")
        Me.txtDatos_16.Name = "txtDatos_16"
        '
        'lblRotulo_18
        '
        Me.lblRotulo_18.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_18.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_18.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_18, "lblRotulo_18")
        Me.lblRotulo_18.Name = "lblRotulo_18"
        '
        'txtDatos_18
        '
        Me.txtDatos_18.AcceptsReturn = True
        Me.txtDatos_18.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_18.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_18, "txtDatos_18")
        Me.txtDatos_18.Name = "txtDatos_18"
        '
        'lblRotulo_16
        '
        Me.lblRotulo_16.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_16.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_16.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_16, "lblRotulo_16")
        Me.lblRotulo_16.Name = "lblRotulo_16"
        '
        'lblRotulo_15
        '
        Me.lblRotulo_15.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_15.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_15.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_15, "lblRotulo_15")
        Me.lblRotulo_15.Name = "lblRotulo_15"
        '
        'txtDatos_15
        '
        Me.txtDatos_15.AcceptsReturn = True
        Me.txtDatos_15.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_15.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_15, "txtDatos_15")
        Me.txtDatos_15.Name = "txtDatos_15"
        '
        'lblRotulo_14
        '
        Me.lblRotulo_14.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_14.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_14.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_14, "lblRotulo_14")
        Me.lblRotulo_14.Name = "lblRotulo_14"
        '
        'txtDatos_14
        '
        Me.txtDatos_14.AcceptsReturn = True
        Me.txtDatos_14.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_14.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_14, "txtDatos_14")
        Me.txtDatos_14.Name = "txtDatos_14"
        '
        'lblRotulo_13
        '
        Me.lblRotulo_13.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_13.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_13.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_13, "lblRotulo_13")
        Me.lblRotulo_13.Name = "lblRotulo_13"
        '
        'txtDatos_13
        '
        Me.txtDatos_13.AcceptsReturn = True
        Me.txtDatos_13.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_13.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_13, "txtDatos_13")
        Me.txtDatos_13.Name = "txtDatos_13"
        '
        'lblRotulo_11
        '
        Me.lblRotulo_11.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_11.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_11, "lblRotulo_11")
        Me.lblRotulo_11.Name = "lblRotulo_11"
        '
        'txtDatos_11
        '
        Me.txtDatos_11.AcceptsReturn = True
        Me.txtDatos_11.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_11.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_11, "txtDatos_11")
        Me.txtDatos_11.Name = "txtDatos_11"
        '
        'lblRotulo_12
        '
        Me.lblRotulo_12.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_12.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_12, "lblRotulo_12")
        Me.lblRotulo_12.Name = "lblRotulo_12"
        '
        'txtDatos_12
        '
        Me.txtDatos_12.AcceptsReturn = True
        Me.txtDatos_12.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_12.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_12, "txtDatos_12")
        Me.txtDatos_12.Name = "txtDatos_12"
        '
        'lblRotulo_10
        '
        Me.lblRotulo_10.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_10.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_10, "lblRotulo_10")
        Me.lblRotulo_10.Name = "lblRotulo_10"
        '
        'txtDatos_10
        '
        Me.txtDatos_10.AcceptsReturn = True
        Me.txtDatos_10.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_10.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_10, "txtDatos_10")
        Me.txtDatos_10.Name = "txtDatos_10"
        '
        'lblIndice
        '
        Me.lblIndice.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.lblIndice.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblIndice, "lblIndice")
        Me.lblIndice.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice.Name = "lblIndice"
        '
        'panBordeI
        '
        Me.panBordeI.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panBordeI, "panBordeI")
        Me.panBordeI.Name = "panBordeI"
        '
        'frmDatosProyecto
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.AliceBlue
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.Controls.Add(Me.panBordeI)
        Me.Controls.Add(Me.grpDatos)
        Me.Controls.Add(Me.grpTabla)
        Me.Controls.Add(Me.lblIndice)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Gradiente = -1
        Me.MaximizeBox = False
        Me.Name = "frmDatosProyecto"
        Me.grpTabla.ResumeLayout(False)
        Me.panTabla.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBotones.ResumeLayout(False)
        Me.panBotones.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpDatos.ResumeLayout(False)
        Me.grpDatos.PerformLayout()
        Me.panFecha.ResumeLayout(False)
        Me.panFecha.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpTabla As System.Windows.Forms.GroupBox
    Friend WithEvents panBotones As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdBoton_11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents panTabla As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents grpDatos As System.Windows.Forms.GroupBox
    Friend WithEvents lblIndice As System.Windows.Forms.Label
    Public WithEvents lblRotulo_10 As System.Windows.Forms.Label
    Public WithEvents txtDatos_10 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_12 As System.Windows.Forms.Label
    Public WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_15 As System.Windows.Forms.Label
    Public WithEvents txtDatos_15 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_14 As System.Windows.Forms.Label
    Public WithEvents txtDatos_14 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_13 As System.Windows.Forms.Label
    Public WithEvents txtDatos_13 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_11 As System.Windows.Forms.Label
    Public WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_18 As System.Windows.Forms.Label
    Public WithEvents txtDatos_18 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_17 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_16 As System.Windows.Forms.Label
    Public WithEvents txtDatos_16 As System.Windows.Forms.TextBox
    Friend WithEvents panFecha As System.Windows.Forms.Panel
    Friend WithEvents cmdBoton_21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents panBordeI As System.Windows.Forms.Panel
End Class
