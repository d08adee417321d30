<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompRegSim
    Inherits braraZo.ctlFormRelleno

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompRegSim))
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_0 = New System.Windows.Forms.Label()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnSel_0 = New System.Windows.Forms.Button()
        Me.btnSel_1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkDatos_2 = New System.Windows.Forms.CheckBox()
        Me.chkDatos_1 = New System.Windows.Forms.CheckBox()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.DataGrid_1 = New braraZo.ctlDataGrid
        Me.lblNota_1 = New System.Windows.Forms.Label()
        Me.lblRotulo_2 = New System.Windows.Forms.Label()
        Me.lblDato_2 = New System.Windows.Forms.Label()
        Me.lblRotulo_3 = New System.Windows.Forms.Label()
        Me.lblNota_2 = New System.Windows.Forms.Label()
        Me.lblDato_4 = New System.Windows.Forms.Label()
        Me.lblRotulo_4 = New System.Windows.Forms.Label()
        Me.lblDato_6 = New System.Windows.Forms.Label()
        Me.lblRotulo_6 = New System.Windows.Forms.Label()
        Me.lblDato_5 = New System.Windows.Forms.Label()
        Me.lblRotulo_5 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblFecha_2 = New System.Windows.Forms.Label()
        Me.lblFecha_1 = New System.Windows.Forms.Label()
        Me.DateTimePicker_2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker_1 = New System.Windows.Forms.DateTimePicker()
        Me.picFormu_7 = New System.Windows.Forms.Panel()
        Me.picFormu_6 = New System.Windows.Forms.Panel()
        Me.picFormu_5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmdAccion = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        CType(Me.DataGrid_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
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
        'lblRotulo_0
        '
        resources.ApplyResources(Me.lblRotulo_0, "lblRotulo_0")
        Me.lblRotulo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_0.Name = "lblRotulo_0"
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.Color.Black
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.ListBox1)
        Me.Panel1.Controls.Add(Me.Panel2)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ListBox1.CheckOnClick = True
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Name = "ListBox1"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.btnSel_0)
        Me.Panel2.Controls.Add(Me.btnSel_1)
        Me.Panel2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel2.Name = "Panel2"
        Me.Panel2.TabStop = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Name = "Button1"
        Me.Button1.TabStop = False
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnSel_0
        '
        Me.btnSel_0.BackColor = System.Drawing.Color.Transparent
        Me.btnSel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSel_0.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSel_0.ForeColor = System.Drawing.Color.MediumBlue
        resources.ApplyResources(Me.btnSel_0, "btnSel_0")
        Me.btnSel_0.Name = "btnSel_0"
        Me.btnSel_0.UseVisualStyleBackColor = False
        '
        'btnSel_1
        '
        Me.btnSel_1.BackColor = System.Drawing.Color.Transparent
        Me.btnSel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSel_1.ForeColor = System.Drawing.Color.MediumBlue
        resources.ApplyResources(Me.btnSel_1, "btnSel_1")
        Me.btnSel_1.Name = "btnSel_1"
        Me.btnSel_1.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkDatos_2)
        Me.GroupBox1.Controls.Add(Me.chkDatos_1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkDatos_2
        '
        Me.chkDatos_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDatos_2, "chkDatos_2")
        Me.chkDatos_2.Name = "chkDatos_2"
        Me.chkDatos_2.UseVisualStyleBackColor = False
        '
        'chkDatos_1
        '
        Me.chkDatos_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.chkDatos_1, "chkDatos_1")
        Me.chkDatos_1.Name = "chkDatos_1"
        Me.chkDatos_1.UseVisualStyleBackColor = False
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
        'DataGrid_1
        '
        Me.DataGrid_1.AllowColResize = False
        Me.DataGrid_1.AllowNew = True
        Me.DataGrid_1.AllowRowResize = False
        Me.DataGrid_1.AllowSelect = False
        Me.DataGrid_1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.DataGrid_1.DataMember = ""
        Me.DataGrid_1.FilasFijas = 0
        resources.ApplyResources(Me.DataGrid_1, "DataGrid_1")
        Me.DataGrid_1.HeaderFont = New System.Drawing.Font("Times New Roman", 16.90039!)
        Me.DataGrid_1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid_1.MultiSelect = False
        Me.DataGrid_1.Name = "DataGrid_1"
        Me.DataGrid_1.NumFilasTitulo = 2
        Me.DataGrid_1.TablaEx = Nothing
        Me.DataGrid_1.Titulo_Color1 = System.Drawing.Color.Silver
        Me.DataGrid_1.Titulo_Color2 = System.Drawing.SystemColors.Control
        Me.DataGrid_1.Titulo_ColorSel = System.Drawing.Color.AntiqueWhite
        Me.DataGrid_1.Titulo_Relleno = funGDI.funRelleno.tipoGradiente.Horizontal
        '
        'lblNota_1
        '
        Me.lblNota_1.BackColor = System.Drawing.Color.Transparent
        Me.lblNota_1.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblNota_1, "lblNota_1")
        Me.lblNota_1.Name = "lblNota_1"
        '
        'lblRotulo_2
        '
        resources.ApplyResources(Me.lblRotulo_2, "lblRotulo_2")
        Me.lblRotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_2.Name = "lblRotulo_2"
        '
        'lblDato_2
        '
        Me.lblDato_2.BackColor = System.Drawing.Color.White
        Me.lblDato_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDato_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDato_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDato_2, "lblDato_2")
        Me.lblDato_2.Name = "lblDato_2"
        '
        'lblRotulo_3
        '
        resources.ApplyResources(Me.lblRotulo_3, "lblRotulo_3")
        Me.lblRotulo_3.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_3.Name = "lblRotulo_3"
        '
        'lblNota_2
        '
        resources.ApplyResources(Me.lblNota_2, "lblNota_2")
        Me.lblNota_2.BackColor = System.Drawing.Color.Transparent
        Me.lblNota_2.ForeColor = System.Drawing.Color.Blue
        Me.lblNota_2.Name = "lblNota_2"
        '
        'lblDato_4
        '
        Me.lblDato_4.BackColor = System.Drawing.Color.White
        Me.lblDato_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDato_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDato_4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDato_4, "lblDato_4")
        Me.lblDato_4.Name = "lblDato_4"
        '
        'lblRotulo_4
        '
        resources.ApplyResources(Me.lblRotulo_4, "lblRotulo_4")
        Me.lblRotulo_4.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_4.Name = "lblRotulo_4"
        '
        'lblDato_6
        '
        Me.lblDato_6.BackColor = System.Drawing.Color.White
        Me.lblDato_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDato_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDato_6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDato_6, "lblDato_6")
        Me.lblDato_6.Name = "lblDato_6"
        '
        'lblRotulo_6
        '
        resources.ApplyResources(Me.lblRotulo_6, "lblRotulo_6")
        Me.lblRotulo_6.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_6.Name = "lblRotulo_6"
        '
        'lblDato_5
        '
        Me.lblDato_5.BackColor = System.Drawing.Color.White
        Me.lblDato_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDato_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDato_5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDato_5, "lblDato_5")
        Me.lblDato_5.Name = "lblDato_5"
        '
        'lblRotulo_5
        '
        resources.ApplyResources(Me.lblRotulo_5, "lblRotulo_5")
        Me.lblRotulo_5.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_5.Name = "lblRotulo_5"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.lblFecha_2)
        Me.GroupBox2.Controls.Add(Me.lblFecha_1)
        Me.GroupBox2.Controls.Add(Me.DateTimePicker_2)
        Me.GroupBox2.Controls.Add(Me.DateTimePicker_1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'lblFecha_2
        '
        resources.ApplyResources(Me.lblFecha_2, "lblFecha_2")
        Me.lblFecha_2.Name = "lblFecha_2"
        '
        'lblFecha_1
        '
        resources.ApplyResources(Me.lblFecha_1, "lblFecha_1")
        Me.lblFecha_1.Name = "lblFecha_1"
        '
        'DateTimePicker_2
        '
        resources.ApplyResources(Me.DateTimePicker_2, "DateTimePicker_2")
        Me.DateTimePicker_2.Name = "DateTimePicker_2"
        '
        'DateTimePicker_1
        '
        resources.ApplyResources(Me.DateTimePicker_1, "DateTimePicker_1")
        Me.DateTimePicker_1.Name = "DateTimePicker_1"
        Me.DateTimePicker_1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
        '
        'picFormu_7
        '
        Me.picFormu_7.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picFormu_7, "picFormu_7")
        Me.picFormu_7.Name = "picFormu_7"
        '
        'picFormu_6
        '
        Me.picFormu_6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picFormu_6, "picFormu_6")
        Me.picFormu_6.Name = "picFormu_6"
        '
        'picFormu_5
        '
        Me.picFormu_5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picFormu_5, "picFormu_5")
        Me.picFormu_5.Name = "picFormu_5"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'cmdAccion
        '
        Me.cmdAccion.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdAccion, "cmdAccion")
        Me.cmdAccion.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAccion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccion.Name = "cmdAccion"
        Me.cmdAccion.UseVisualStyleBackColor = False
        '
        'frmCompRegSim
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblDato_6)
        Me.Controls.Add(Me.lblRotulo_6)
        Me.Controls.Add(Me.lblDato_5)
        Me.Controls.Add(Me.lblRotulo_5)
        Me.Controls.Add(Me.lblDato_4)
        Me.Controls.Add(Me.lblRotulo_4)
        Me.Controls.Add(Me.lblNota_2)
        Me.Controls.Add(Me.picFormu_7)
        Me.Controls.Add(Me.picFormu_6)
        Me.Controls.Add(Me.picFormu_5)
        Me.Controls.Add(Me.lblRotulo_3)
        Me.Controls.Add(Me.lblDato_2)
        Me.Controls.Add(Me.lblRotulo_2)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.lblNota_1)
        Me.Controls.Add(Me.cmdAccion)
        Me.Controls.Add(Me.DataGrid_1)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblRotulo_1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtDatos_0)
        Me.Controls.Add(Me.lblRotulo_0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCompRegSim"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        CType(Me.DataGrid_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListBox1 As System.Windows.Forms.CheckedListBox
    Public WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents btnSel_0 As System.Windows.Forms.Button
    Public WithEvents btnSel_1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents chkDatos_1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDatos_2 As System.Windows.Forms.CheckBox
    Friend WithEvents DataGrid_1 As braraZo.ctlDataGrid
    Public WithEvents cmdAccion As System.Windows.Forms.Button
    Friend WithEvents lblNota_1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Public WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Public WithEvents lblDato_2 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_3 As System.Windows.Forms.Label
    Friend WithEvents picFormu_5 As System.Windows.Forms.Panel
    Friend WithEvents picFormu_6 As System.Windows.Forms.Panel
    Friend WithEvents picFormu_7 As System.Windows.Forms.Panel
    Friend WithEvents lblNota_2 As System.Windows.Forms.Label
    Public WithEvents lblDato_4 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_4 As System.Windows.Forms.Label
    Public WithEvents lblDato_6 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_6 As System.Windows.Forms.Label
    Public WithEvents lblDato_5 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_5 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
    Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker_1 As System.Windows.Forms.DateTimePicker

End Class
