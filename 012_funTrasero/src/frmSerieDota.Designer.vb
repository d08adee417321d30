<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSerieDota
#Region "Código generado por el Diseñador de Windows Forms "
    Inherits braraZo.ctlFormRelleno

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSerieDota))
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_0 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblFecha_2 = New System.Windows.Forms.Label()
        Me.lblFecha_1 = New System.Windows.Forms.Label()
        Me.DateTimePicker_2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker_1 = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optSiNo_0 = New System.Windows.Forms.RadioButton()
        Me.optSiNo_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtVol_12 = New System.Windows.Forms.TextBox()
        Me.lblMes_12 = New System.Windows.Forms.Label()
        Me.txtVol_6 = New System.Windows.Forms.TextBox()
        Me.lblMes_6 = New System.Windows.Forms.Label()
        Me.txtVol_11 = New System.Windows.Forms.TextBox()
        Me.lblMes_11 = New System.Windows.Forms.Label()
        Me.txtVol_5 = New System.Windows.Forms.TextBox()
        Me.lblMes_5 = New System.Windows.Forms.Label()
        Me.txtVol_10 = New System.Windows.Forms.TextBox()
        Me.lblMes_10 = New System.Windows.Forms.Label()
        Me.txtVol_4 = New System.Windows.Forms.TextBox()
        Me.lblMes_4 = New System.Windows.Forms.Label()
        Me.txtVol_9 = New System.Windows.Forms.TextBox()
        Me.lblMes_9 = New System.Windows.Forms.Label()
        Me.txtVol_3 = New System.Windows.Forms.TextBox()
        Me.lblMes_3 = New System.Windows.Forms.Label()
        Me.txtVol_8 = New System.Windows.Forms.TextBox()
        Me.lblMes_8 = New System.Windows.Forms.Label()
        Me.txtVol_2 = New System.Windows.Forms.TextBox()
        Me.lblMes_2 = New System.Windows.Forms.Label()
        Me.txtVol_7 = New System.Windows.Forms.TextBox()
        Me.lblMes_7 = New System.Windows.Forms.Label()
        Me.txtVol_1 = New System.Windows.Forms.TextBox()
        Me.lblMes_1 = New System.Windows.Forms.Label()
        Me.picAceptar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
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
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblFecha_2)
        Me.GroupBox1.Controls.Add(Me.lblFecha_1)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_2)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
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
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.optSiNo_0)
        Me.GroupBox2.Controls.Add(Me.optSiNo_1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'optSiNo_0
        '
        resources.ApplyResources(Me.optSiNo_0, "optSiNo_0")
        Me.optSiNo_0.Name = "optSiNo_0"
        Me.optSiNo_0.UseVisualStyleBackColor = True
        '
        'optSiNo_1
        '
        Me.optSiNo_1.Checked = True
        resources.ApplyResources(Me.optSiNo_1, "optSiNo_1")
        Me.optSiNo_1.Name = "optSiNo_1"
        Me.optSiNo_1.TabStop = True
        Me.optSiNo_1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.txtVol_12)
        Me.GroupBox3.Controls.Add(Me.lblMes_12)
        Me.GroupBox3.Controls.Add(Me.txtVol_6)
        Me.GroupBox3.Controls.Add(Me.lblMes_6)
        Me.GroupBox3.Controls.Add(Me.txtVol_11)
        Me.GroupBox3.Controls.Add(Me.lblMes_11)
        Me.GroupBox3.Controls.Add(Me.txtVol_5)
        Me.GroupBox3.Controls.Add(Me.lblMes_5)
        Me.GroupBox3.Controls.Add(Me.txtVol_10)
        Me.GroupBox3.Controls.Add(Me.lblMes_10)
        Me.GroupBox3.Controls.Add(Me.txtVol_4)
        Me.GroupBox3.Controls.Add(Me.lblMes_4)
        Me.GroupBox3.Controls.Add(Me.txtVol_9)
        Me.GroupBox3.Controls.Add(Me.lblMes_9)
        Me.GroupBox3.Controls.Add(Me.txtVol_3)
        Me.GroupBox3.Controls.Add(Me.lblMes_3)
        Me.GroupBox3.Controls.Add(Me.txtVol_8)
        Me.GroupBox3.Controls.Add(Me.lblMes_8)
        Me.GroupBox3.Controls.Add(Me.txtVol_2)
        Me.GroupBox3.Controls.Add(Me.lblMes_2)
        Me.GroupBox3.Controls.Add(Me.txtVol_7)
        Me.GroupBox3.Controls.Add(Me.lblMes_7)
        Me.GroupBox3.Controls.Add(Me.txtVol_1)
        Me.GroupBox3.Controls.Add(Me.lblMes_1)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'txtVol_12
        '
        Me.txtVol_12.AcceptsReturn = True
        Me.txtVol_12.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_12.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_12, "txtVol_12")
        Me.txtVol_12.Name = "txtVol_12"
        '
        'lblMes_12
        '
        Me.lblMes_12.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_12.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_12, "lblMes_12")
        Me.lblMes_12.Name = "lblMes_12"
        '
        'txtVol_6
        '
        Me.txtVol_6.AcceptsReturn = True
        Me.txtVol_6.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_6.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_6, "txtVol_6")
        Me.txtVol_6.Name = "txtVol_6"
        '
        'lblMes_6
        '
        Me.lblMes_6.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_6, "lblMes_6")
        Me.lblMes_6.Name = "lblMes_6"
        '
        'txtVol_11
        '
        Me.txtVol_11.AcceptsReturn = True
        Me.txtVol_11.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_11.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_11, "txtVol_11")
        Me.txtVol_11.Name = "txtVol_11"
        '
        'lblMes_11
        '
        Me.lblMes_11.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_11.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_11, "lblMes_11")
        Me.lblMes_11.Name = "lblMes_11"
        '
        'txtVol_5
        '
        Me.txtVol_5.AcceptsReturn = True
        Me.txtVol_5.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_5.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_5, "txtVol_5")
        Me.txtVol_5.Name = "txtVol_5"
        '
        'lblMes_5
        '
        Me.lblMes_5.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_5, "lblMes_5")
        Me.lblMes_5.Name = "lblMes_5"
        '
        'txtVol_10
        '
        Me.txtVol_10.AcceptsReturn = True
        Me.txtVol_10.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_10.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_10, "txtVol_10")
        Me.txtVol_10.Name = "txtVol_10"
        '
        'lblMes_10
        '
        Me.lblMes_10.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_10.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_10, "lblMes_10")
        Me.lblMes_10.Name = "lblMes_10"
        '
        'txtVol_4
        '
        Me.txtVol_4.AcceptsReturn = True
        Me.txtVol_4.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_4.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_4, "txtVol_4")
        Me.txtVol_4.Name = "txtVol_4"
        '
        'lblMes_4
        '
        Me.lblMes_4.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_4, "lblMes_4")
        Me.lblMes_4.Name = "lblMes_4"
        '
        'txtVol_9
        '
        Me.txtVol_9.AcceptsReturn = True
        Me.txtVol_9.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_9.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_9, "txtVol_9")
        Me.txtVol_9.Name = "txtVol_9"
        '
        'lblMes_9
        '
        Me.lblMes_9.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_9.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_9, "lblMes_9")
        Me.lblMes_9.Name = "lblMes_9"
        '
        'txtVol_3
        '
        Me.txtVol_3.AcceptsReturn = True
        Me.txtVol_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_3.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_3, "txtVol_3")
        Me.txtVol_3.Name = "txtVol_3"
        '
        'lblMes_3
        '
        Me.lblMes_3.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_3, "lblMes_3")
        Me.lblMes_3.Name = "lblMes_3"
        '
        'txtVol_8
        '
        Me.txtVol_8.AcceptsReturn = True
        Me.txtVol_8.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_8.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_8, "txtVol_8")
        Me.txtVol_8.Name = "txtVol_8"
        '
        'lblMes_8
        '
        Me.lblMes_8.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_8.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_8, "lblMes_8")
        Me.lblMes_8.Name = "lblMes_8"
        '
        'txtVol_2
        '
        Me.txtVol_2.AcceptsReturn = True
        Me.txtVol_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_2, "txtVol_2")
        Me.txtVol_2.Name = "txtVol_2"
        '
        'lblMes_2
        '
        Me.lblMes_2.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_2, "lblMes_2")
        Me.lblMes_2.Name = "lblMes_2"
        '
        'txtVol_7
        '
        Me.txtVol_7.AcceptsReturn = True
        Me.txtVol_7.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_7.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_7, "txtVol_7")
        Me.txtVol_7.Name = "txtVol_7"
        '
        'lblMes_7
        '
        Me.lblMes_7.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_7.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_7, "lblMes_7")
        Me.lblMes_7.Name = "lblMes_7"
        '
        'txtVol_1
        '
        Me.txtVol_1.AcceptsReturn = True
        Me.txtVol_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtVol_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVol_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtVol_1, "txtVol_1")
        Me.txtVol_1.Name = "txtVol_1"
        '
        'lblMes_1
        '
        Me.lblMes_1.BackColor = System.Drawing.Color.Transparent
        Me.lblMes_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMes_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblMes_1, "lblMes_1")
        Me.lblMes_1.Name = "lblMes_1"
        '
        'frmSerieDota
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtDatos_0)
        Me.Controls.Add(Me.lblRotulo_0)
        Me.Controls.Add(Me.picAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSerieDota"
        Me.ShowInTaskbar = False
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Public WithEvents picAceptar As System.Windows.Forms.Panel
	Public WithEvents bbb As System.Windows.Forms.Button
	Public WithEvents BAceptar_0 As System.Windows.Forms.Button
	Public WithEvents BAceptar_1 As System.Windows.Forms.Button
	Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
	Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
	Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
	Friend WithEvents DateTimePicker_2 As System.Windows.Forms.DateTimePicker
	Friend WithEvents DateTimePicker_1 As System.Windows.Forms.DateTimePicker
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents optSiNo_0 As System.Windows.Forms.RadioButton
	Friend WithEvents optSiNo_1 As System.Windows.Forms.RadioButton
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Public WithEvents txtVol_12 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_12 As System.Windows.Forms.Label
	Public WithEvents txtVol_6 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_6 As System.Windows.Forms.Label
	Public WithEvents txtVol_11 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_11 As System.Windows.Forms.Label
	Public WithEvents txtVol_5 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_5 As System.Windows.Forms.Label
	Public WithEvents txtVol_10 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_10 As System.Windows.Forms.Label
	Public WithEvents txtVol_4 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_4 As System.Windows.Forms.Label
	Public WithEvents txtVol_9 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_9 As System.Windows.Forms.Label
	Public WithEvents txtVol_3 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_3 As System.Windows.Forms.Label
	Public WithEvents txtVol_8 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_8 As System.Windows.Forms.Label
	Public WithEvents txtVol_2 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_2 As System.Windows.Forms.Label
	Public WithEvents txtVol_7 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_7 As System.Windows.Forms.Label
	Public WithEvents txtVol_1 As System.Windows.Forms.TextBox
	Public WithEvents lblMes_1 As System.Windows.Forms.Label
#End Region 
End Class
