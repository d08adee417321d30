<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArmax_2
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArmax_2))
    Me.txtDatos_1 = New System.Windows.Forms.TextBox
    Me.lblDatos_2 = New System.Windows.Forms.Label
    Me.lblDatos_1 = New System.Windows.Forms.Label
    Me.txtDatos_2 = New System.Windows.Forms.TextBox
    Me.txtNotas = New System.Windows.Forms.RichTextBox
    Me.picAceptar = New System.Windows.Forms.Panel
    Me.bbb = New System.Windows.Forms.Button
    Me.BAceptar_0 = New System.Windows.Forms.Button
    Me.BAceptar_1 = New System.Windows.Forms.Button
    Me.GroupBox_2 = New System.Windows.Forms.GroupBox
    Me.btnGrafico = New System.Windows.Forms.Button
    Me.chkInfo_1 = New System.Windows.Forms.CheckBox
    Me.NumericUpDown_3 = New System.Windows.Forms.NumericUpDown
    Me.NumericUpDown_2 = New System.Windows.Forms.NumericUpDown
    Me.NumericUpDown_1 = New System.Windows.Forms.NumericUpDown
    Me.lblPara_3 = New System.Windows.Forms.Label
    Me.lblPara_2 = New System.Windows.Forms.Label
    Me.lblPara_1 = New System.Windows.Forms.Label
    Me.btnAtras = New System.Windows.Forms.Button
    Me.picAceptar.SuspendLayout()
    Me.GroupBox_2.SuspendLayout()
    CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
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
    'lblDatos_2
    '
    resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
    Me.lblDatos_2.BackColor = System.Drawing.Color.Transparent
    Me.lblDatos_2.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblDatos_2.ForeColor = System.Drawing.Color.Black
    Me.lblDatos_2.Name = "lblDatos_2"
    '
    'lblDatos_1
    '
    resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
    Me.lblDatos_1.BackColor = System.Drawing.Color.Transparent
    Me.lblDatos_1.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblDatos_1.ForeColor = System.Drawing.Color.Black
    Me.lblDatos_1.Name = "lblDatos_1"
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
    'txtNotas
    '
    resources.ApplyResources(Me.txtNotas, "txtNotas")
    Me.txtNotas.Name = "txtNotas"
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
    'GroupBox_2
    '
    Me.GroupBox_2.BackColor = System.Drawing.Color.Transparent
    Me.GroupBox_2.Controls.Add(Me.btnGrafico)
    Me.GroupBox_2.Controls.Add(Me.chkInfo_1)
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
    'btnGrafico
    '
    resources.ApplyResources(Me.btnGrafico, "btnGrafico")
    Me.btnGrafico.Name = "btnGrafico"
    Me.btnGrafico.UseVisualStyleBackColor = True
    '
    'chkInfo_1
    '
    resources.ApplyResources(Me.chkInfo_1, "chkInfo_1")
    Me.chkInfo_1.BackColor = System.Drawing.Color.Transparent
    Me.chkInfo_1.Name = "chkInfo_1"
    Me.chkInfo_1.UseVisualStyleBackColor = False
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
    'btnAtras
    '
    Me.btnAtras.BackColor = System.Drawing.Color.Transparent
    Me.btnAtras.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnAtras.ForeColor = System.Drawing.SystemColors.ControlText
    resources.ApplyResources(Me.btnAtras, "btnAtras")
    Me.btnAtras.Name = "btnAtras"
    Me.btnAtras.UseVisualStyleBackColor = False
    '
    'frmArmax_2
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
    Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
    Me.Controls.Add(Me.btnAtras)
    Me.Controls.Add(Me.GroupBox_2)
    Me.Controls.Add(Me.picAceptar)
    Me.Controls.Add(Me.txtNotas)
    Me.Controls.Add(Me.txtDatos_2)
    Me.Controls.Add(Me.lblDatos_2)
    Me.Controls.Add(Me.lblDatos_1)
    Me.Controls.Add(Me.txtDatos_1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Gradiente = funGDI.funRelleno.tipoGradiente.ForwardDiagonal
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmArmax_2"
    Me.picAceptar.ResumeLayout(False)
    Me.GroupBox_2.ResumeLayout(False)
    Me.GroupBox_2.PerformLayout()
    CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_2 As System.Windows.Forms.Label
    Public WithEvents lblDatos_1 As System.Windows.Forms.Label
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNotas As System.Windows.Forms.RichTextBox
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox_2 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown_3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_1 As System.Windows.Forms.NumericUpDown
    Public WithEvents lblPara_3 As System.Windows.Forms.Label
    Public WithEvents lblPara_2 As System.Windows.Forms.Label
    Public WithEvents lblPara_1 As System.Windows.Forms.Label
    Friend WithEvents chkInfo_1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnGrafico As System.Windows.Forms.Button
    Public WithEvents btnAtras As System.Windows.Forms.Button
End Class
