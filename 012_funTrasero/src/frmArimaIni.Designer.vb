<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArimaIni
#Region "Código generado por el Diseñador de Windows Forms "
    Inherits braraZo.ctlFormRelleno

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArimaIni))
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.lblCombo_1 = New System.Windows.Forms.Label()
        Me.ComboBox_1 = New System.Windows.Forms.ComboBox()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.NumericUpDown_1 = New System.Windows.Forms.NumericUpDown()
        Me.lblRotulo_2 = New System.Windows.Forms.Label()
        Me.lblNota_1 = New System.Windows.Forms.Label()
        Me.chkInfo_1 = New System.Windows.Forms.CheckBox()
        Me.chkInfo_2 = New System.Windows.Forms.CheckBox()
        Me.picAceptar.SuspendLayout()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblCombo_1
        '
        resources.ApplyResources(Me.lblCombo_1, "lblCombo_1")
        Me.lblCombo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_1.Name = "lblCombo_1"
        '
        'ComboBox_1
        '
        resources.ApplyResources(Me.ComboBox_1, "ComboBox_1")
        Me.ComboBox_1.Name = "ComboBox_1"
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
        'lblRotulo_1
        '
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'NumericUpDown_1
        '
        resources.ApplyResources(Me.NumericUpDown_1, "NumericUpDown_1")
        Me.NumericUpDown_1.Name = "NumericUpDown_1"
        '
        'lblRotulo_2
        '
        Me.lblRotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_2, "lblRotulo_2")
        Me.lblRotulo_2.Name = "lblRotulo_2"
        '
        'lblNota_1
        '
        Me.lblNota_1.BackColor = System.Drawing.Color.Transparent
        Me.lblNota_1.ForeColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.lblNota_1, "lblNota_1")
        Me.lblNota_1.Name = "lblNota_1"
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
        'frmArimaIni
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.chkInfo_2)
        Me.Controls.Add(Me.chkInfo_1)
        Me.Controls.Add(Me.lblNota_1)
        Me.Controls.Add(Me.NumericUpDown_1)
        Me.Controls.Add(Me.lblRotulo_2)
        Me.Controls.Add(Me.txtDatos_3)
        Me.Controls.Add(Me.lblRotulo_1)
        Me.Controls.Add(Me.ComboBox_1)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.lblCombo_1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArimaIni"
        Me.picAceptar.ResumeLayout(False)
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Public WithEvents lblCombo_1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_1 As System.Windows.Forms.ComboBox
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_1 As System.Windows.Forms.NumericUpDown
    Public WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Friend WithEvents lblNota_1 As System.Windows.Forms.Label
    Friend WithEvents chkInfo_1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkInfo_2 As System.Windows.Forms.CheckBox
#End Region
End Class
