<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArmax_1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArmax_1))
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.ComboBox_1 = New System.Windows.Forms.ComboBox
        Me.lblCombo_1 = New System.Windows.Forms.Label
        Me.ComboBox_2 = New System.Windows.Forms.ComboBox
        Me.lblCombo_2 = New System.Windows.Forms.Label
        Me.txtDatos_3 = New System.Windows.Forms.TextBox
        Me.lblRotulo_3 = New System.Windows.Forms.Label
        Me.chkInfo_1 = New System.Windows.Forms.CheckBox
        Me.chkInfo_2 = New System.Windows.Forms.CheckBox
        Me.GroupBox_2 = New System.Windows.Forms.GroupBox
        Me.NumericUpDown_3 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_2 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_1 = New System.Windows.Forms.NumericUpDown
        Me.lblPara_3 = New System.Windows.Forms.Label
        Me.lblPara_2 = New System.Windows.Forms.Label
        Me.lblPara_1 = New System.Windows.Forms.Label
        Me.GroupBox_1 = New System.Windows.Forms.GroupBox
        Me.lblFecha_2 = New System.Windows.Forms.Label
        Me.lblFecha_1 = New System.Windows.Forms.Label
        Me.DateTimePicker_2 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker_1 = New System.Windows.Forms.DateTimePicker
        Me.picAceptar.SuspendLayout()
        Me.GroupBox_2.SuspendLayout()
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_1.SuspendLayout()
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
        'ComboBox_1
        '
        resources.ApplyResources(Me.ComboBox_1, "ComboBox_1")
        Me.ComboBox_1.Name = "ComboBox_1"
        '
        'lblCombo_1
        '
        resources.ApplyResources(Me.lblCombo_1, "lblCombo_1")
        Me.lblCombo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_1.ForeColor = System.Drawing.Color.Black
        Me.lblCombo_1.Name = "lblCombo_1"
        '
        'ComboBox_2
        '
        resources.ApplyResources(Me.ComboBox_2, "ComboBox_2")
        Me.ComboBox_2.Name = "ComboBox_2"
        '
        'lblCombo_2
        '
        resources.ApplyResources(Me.lblCombo_2, "lblCombo_2")
        Me.lblCombo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_2.ForeColor = System.Drawing.Color.Black
        Me.lblCombo_2.Name = "lblCombo_2"
        '
        'txtDatos_3
        '
        Me.txtDatos_3.AcceptsReturn = True
        Me.txtDatos_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_3.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_3, "txtDatos_3")
        Me.txtDatos_3.Name = "txtDatos_3"
        '
        'lblRotulo_3
        '
        Me.lblRotulo_3.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_3, "lblRotulo_3")
        Me.lblRotulo_3.Name = "lblRotulo_3"
        '
        'chkInfo_1
        '
        resources.ApplyResources(Me.chkInfo_1, "chkInfo_1")
        Me.chkInfo_1.BackColor = System.Drawing.Color.Transparent
        Me.chkInfo_1.Name = "chkInfo_1"
        Me.chkInfo_1.UseVisualStyleBackColor = False
        '
        'chkInfo_2
        '
        resources.ApplyResources(Me.chkInfo_2, "chkInfo_2")
        Me.chkInfo_2.BackColor = System.Drawing.Color.Transparent
        Me.chkInfo_2.Name = "chkInfo_2"
        Me.chkInfo_2.UseVisualStyleBackColor = False
        '
        'GroupBox_2
        '
        Me.GroupBox_2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_2.Controls.Add(Me.NumericUpDown_3)
        Me.GroupBox_2.Controls.Add(Me.NumericUpDown_2)
        Me.GroupBox_2.Controls.Add(Me.NumericUpDown_1)
        Me.GroupBox_2.Controls.Add(Me.lblPara_3)
        Me.GroupBox_2.Controls.Add(Me.lblPara_2)
        Me.GroupBox_2.Controls.Add(Me.lblPara_1)
        resources.ApplyResources(Me.GroupBox_2, "GroupBox_2")
        Me.GroupBox_2.Name = "GroupBox_2"
        Me.GroupBox_2.TabStop = False
        '
        'NumericUpDown_3
        '
        resources.ApplyResources(Me.NumericUpDown_3, "NumericUpDown_3")
        Me.NumericUpDown_3.Name = "NumericUpDown_3"
        '
        'NumericUpDown_2
        '
        resources.ApplyResources(Me.NumericUpDown_2, "NumericUpDown_2")
        Me.NumericUpDown_2.Name = "NumericUpDown_2"
        '
        'NumericUpDown_1
        '
        resources.ApplyResources(Me.NumericUpDown_1, "NumericUpDown_1")
        Me.NumericUpDown_1.Name = "NumericUpDown_1"
        '
        'lblPara_3
        '
        Me.lblPara_3.BackColor = System.Drawing.Color.Transparent
        Me.lblPara_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPara_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblPara_3, "lblPara_3")
        Me.lblPara_3.Name = "lblPara_3"
        '
        'lblPara_2
        '
        Me.lblPara_2.BackColor = System.Drawing.Color.Transparent
        Me.lblPara_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPara_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblPara_2, "lblPara_2")
        Me.lblPara_2.Name = "lblPara_2"
        '
        'lblPara_1
        '
        Me.lblPara_1.BackColor = System.Drawing.Color.Transparent
        Me.lblPara_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPara_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblPara_1, "lblPara_1")
        Me.lblPara_1.Name = "lblPara_1"
        '
        'GroupBox_1
        '
        Me.GroupBox_1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_1.Controls.Add(Me.lblFecha_2)
        Me.GroupBox_1.Controls.Add(Me.lblFecha_1)
        Me.GroupBox_1.Controls.Add(Me.DateTimePicker_2)
        Me.GroupBox_1.Controls.Add(Me.DateTimePicker_1)
        resources.ApplyResources(Me.GroupBox_1, "GroupBox_1")
        Me.GroupBox_1.Name = "GroupBox_1"
        Me.GroupBox_1.TabStop = False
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
        'frmArmax_1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.GroupBox_1)
        Me.Controls.Add(Me.GroupBox_2)
        Me.Controls.Add(Me.chkInfo_2)
        Me.Controls.Add(Me.chkInfo_1)
        Me.Controls.Add(Me.txtDatos_3)
        Me.Controls.Add(Me.lblRotulo_3)
        Me.Controls.Add(Me.ComboBox_2)
        Me.Controls.Add(Me.lblCombo_2)
        Me.Controls.Add(Me.ComboBox_1)
        Me.Controls.Add(Me.lblCombo_1)
        Me.Controls.Add(Me.picAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArmax_1"
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox_2.ResumeLayout(False)
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_1.ResumeLayout(False)
        Me.GroupBox_1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#Region "Controles Aceptar | Cancelar"
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
#End Region

    Friend WithEvents ComboBox_1 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_2 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_2 As System.Windows.Forms.Label
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_3 As System.Windows.Forms.Label
    Friend WithEvents chkInfo_1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkInfo_2 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_2 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown_1 As System.Windows.Forms.NumericUpDown
    Public WithEvents lblPara_1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_3 As System.Windows.Forms.NumericUpDown
    Public WithEvents lblPara_3 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_2 As System.Windows.Forms.NumericUpDown
    Public WithEvents lblPara_2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox_1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
    Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker_1 As System.Windows.Forms.DateTimePicker
End Class
