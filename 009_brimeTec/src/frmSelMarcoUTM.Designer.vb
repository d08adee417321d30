<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelMarcoUTM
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelMarcoUTM))
        Me.panTop = New System.Windows.Forms.Panel
        Me.panBot = New System.Windows.Forms.Panel
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.btnAceptar_0 = New System.Windows.Forms.Button
        Me.btnAceptar_1 = New System.Windows.Forms.Button
        Me.panLef = New System.Windows.Forms.Panel
        Me.panRig = New System.Windows.Forms.Panel
        Me.panCen = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.NumericUpDown_4 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_3 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_2 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown_1 = New System.Windows.Forms.NumericUpDown
        Me.picPan = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblInfo = New System.Windows.Forms.Label
        Me.NumericUpDown_5 = New System.Windows.Forms.NumericUpDown
        Me.btnMapa_2 = New System.Windows.Forms.Button
        Me.btnMapa_1 = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.panMarcos = New System.Windows.Forms.Panel
        Me.grp_3 = New System.Windows.Forms.GroupBox
        Me.lblUTM_14 = New System.Windows.Forms.Label
        Me.lblUTM_13 = New System.Windows.Forms.Label
        Me.lblUTM_12 = New System.Windows.Forms.Label
        Me.lblUTM_11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblHuso_1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.grp_2 = New System.Windows.Forms.GroupBox
        Me.lblUTM_34 = New System.Windows.Forms.Label
        Me.lblUTM_33 = New System.Windows.Forms.Label
        Me.lblUTM_32 = New System.Windows.Forms.Label
        Me.lblUTM_31 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblHuso_3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.grp_1 = New System.Windows.Forms.GroupBox
        Me.lblUTM_24 = New System.Windows.Forms.Label
        Me.lblUTM_23 = New System.Windows.Forms.Label
        Me.lblUTM_22 = New System.Windows.Forms.Label
        Me.lblUTM_21 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblHuso_2 = New System.Windows.Forms.Label
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.NumericUpDown_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.NumericUpDown_5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMarcos.SuspendLayout()
        Me.grp_3.SuspendLayout()
        Me.grp_2.SuspendLayout()
        Me.grp_1.SuspendLayout()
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
        Me.panCen.Controls.Add(Me.Panel4)
        Me.panCen.Controls.Add(Me.Panel3)
        Me.panCen.Controls.Add(Me.panMarcos)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.NumericUpDown_4)
        Me.Panel4.Controls.Add(Me.NumericUpDown_3)
        Me.Panel4.Controls.Add(Me.NumericUpDown_2)
        Me.Panel4.Controls.Add(Me.NumericUpDown_1)
        Me.Panel4.Controls.Add(Me.picPan)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'NumericUpDown_4
        '
        resources.ApplyResources(Me.NumericUpDown_4, "NumericUpDown_4")
        Me.NumericUpDown_4.Name = "NumericUpDown_4"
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
        'picPan
        '
        resources.ApplyResources(Me.picPan, "picPan")
        Me.picPan.Name = "picPan"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.lblInfo)
        Me.Panel3.Controls.Add(Me.NumericUpDown_5)
        Me.Panel3.Controls.Add(Me.btnMapa_2)
        Me.Panel3.Controls.Add(Me.btnMapa_1)
        Me.Panel3.Controls.Add(Me.Panel5)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'lblInfo
        '
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.Name = "lblInfo"
        '
        'NumericUpDown_5
        '
        resources.ApplyResources(Me.NumericUpDown_5, "NumericUpDown_5")
        Me.NumericUpDown_5.Name = "NumericUpDown_5"
        '
        'btnMapa_2
        '
        Me.btnMapa_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnMapa_2, "btnMapa_2")
        Me.btnMapa_2.Name = "btnMapa_2"
        Me.btnMapa_2.UseVisualStyleBackColor = False
        '
        'btnMapa_1
        '
        Me.btnMapa_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnMapa_1, "btnMapa_1")
        Me.btnMapa_1.Name = "btnMapa_1"
        Me.btnMapa_1.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'panMarcos
        '
        Me.panMarcos.BackColor = System.Drawing.Color.Transparent
        Me.panMarcos.Controls.Add(Me.grp_3)
        Me.panMarcos.Controls.Add(Me.Panel2)
        Me.panMarcos.Controls.Add(Me.grp_2)
        Me.panMarcos.Controls.Add(Me.Panel1)
        Me.panMarcos.Controls.Add(Me.grp_1)
        resources.ApplyResources(Me.panMarcos, "panMarcos")
        Me.panMarcos.Name = "panMarcos"
        '
        'grp_3
        '
        Me.grp_3.Controls.Add(Me.lblUTM_14)
        Me.grp_3.Controls.Add(Me.lblUTM_13)
        Me.grp_3.Controls.Add(Me.lblUTM_12)
        Me.grp_3.Controls.Add(Me.lblUTM_11)
        Me.grp_3.Controls.Add(Me.Label9)
        Me.grp_3.Controls.Add(Me.Label10)
        Me.grp_3.Controls.Add(Me.lblHuso_1)
        resources.ApplyResources(Me.grp_3, "grp_3")
        Me.grp_3.Name = "grp_3"
        Me.grp_3.TabStop = False
        '
        'lblUTM_14
        '
        Me.lblUTM_14.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblUTM_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_14, "lblUTM_14")
        Me.lblUTM_14.Name = "lblUTM_14"
        '
        'lblUTM_13
        '
        Me.lblUTM_13.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblUTM_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_13, "lblUTM_13")
        Me.lblUTM_13.Name = "lblUTM_13"
        '
        'lblUTM_12
        '
        Me.lblUTM_12.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblUTM_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_12, "lblUTM_12")
        Me.lblUTM_12.Name = "lblUTM_12"
        '
        'lblUTM_11
        '
        Me.lblUTM_11.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.lblUTM_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_11, "lblUTM_11")
        Me.lblUTM_11.Name = "lblUTM_11"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'lblHuso_1
        '
        resources.ApplyResources(Me.lblHuso_1, "lblHuso_1")
        Me.lblHuso_1.ForeColor = System.Drawing.Color.Maroon
        Me.lblHuso_1.Name = "lblHuso_1"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'grp_2
        '
        Me.grp_2.Controls.Add(Me.lblUTM_34)
        Me.grp_2.Controls.Add(Me.lblUTM_33)
        Me.grp_2.Controls.Add(Me.lblUTM_32)
        Me.grp_2.Controls.Add(Me.lblUTM_31)
        Me.grp_2.Controls.Add(Me.Label6)
        Me.grp_2.Controls.Add(Me.Label5)
        Me.grp_2.Controls.Add(Me.lblHuso_3)
        resources.ApplyResources(Me.grp_2, "grp_2")
        Me.grp_2.Name = "grp_2"
        Me.grp_2.TabStop = False
        '
        'lblUTM_34
        '
        Me.lblUTM_34.BackColor = System.Drawing.Color.Violet
        Me.lblUTM_34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_34, "lblUTM_34")
        Me.lblUTM_34.Name = "lblUTM_34"
        '
        'lblUTM_33
        '
        Me.lblUTM_33.BackColor = System.Drawing.Color.Violet
        Me.lblUTM_33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_33, "lblUTM_33")
        Me.lblUTM_33.Name = "lblUTM_33"
        '
        'lblUTM_32
        '
        Me.lblUTM_32.BackColor = System.Drawing.Color.Violet
        Me.lblUTM_32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_32, "lblUTM_32")
        Me.lblUTM_32.Name = "lblUTM_32"
        '
        'lblUTM_31
        '
        Me.lblUTM_31.BackColor = System.Drawing.Color.Violet
        Me.lblUTM_31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_31, "lblUTM_31")
        Me.lblUTM_31.Name = "lblUTM_31"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'lblHuso_3
        '
        resources.ApplyResources(Me.lblHuso_3, "lblHuso_3")
        Me.lblHuso_3.ForeColor = System.Drawing.Color.Maroon
        Me.lblHuso_3.Name = "lblHuso_3"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'grp_1
        '
        Me.grp_1.Controls.Add(Me.lblUTM_24)
        Me.grp_1.Controls.Add(Me.lblUTM_23)
        Me.grp_1.Controls.Add(Me.lblUTM_22)
        Me.grp_1.Controls.Add(Me.lblUTM_21)
        Me.grp_1.Controls.Add(Me.Label4)
        Me.grp_1.Controls.Add(Me.Label3)
        Me.grp_1.Controls.Add(Me.lblHuso_2)
        resources.ApplyResources(Me.grp_1, "grp_1")
        Me.grp_1.Name = "grp_1"
        Me.grp_1.TabStop = False
        '
        'lblUTM_24
        '
        Me.lblUTM_24.BackColor = System.Drawing.Color.SkyBlue
        Me.lblUTM_24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_24, "lblUTM_24")
        Me.lblUTM_24.Name = "lblUTM_24"
        '
        'lblUTM_23
        '
        Me.lblUTM_23.BackColor = System.Drawing.Color.SkyBlue
        Me.lblUTM_23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_23, "lblUTM_23")
        Me.lblUTM_23.Name = "lblUTM_23"
        '
        'lblUTM_22
        '
        Me.lblUTM_22.BackColor = System.Drawing.Color.SkyBlue
        Me.lblUTM_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_22, "lblUTM_22")
        Me.lblUTM_22.Name = "lblUTM_22"
        '
        'lblUTM_21
        '
        Me.lblUTM_21.BackColor = System.Drawing.Color.SkyBlue
        Me.lblUTM_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblUTM_21, "lblUTM_21")
        Me.lblUTM_21.Name = "lblUTM_21"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'lblHuso_2
        '
        resources.ApplyResources(Me.lblHuso_2, "lblHuso_2")
        Me.lblHuso_2.ForeColor = System.Drawing.Color.Maroon
        Me.lblHuso_2.Name = "lblHuso_2"
        '
        'frmSelMarcoUTM
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CancelButton = Me.btnAceptar_0
        Me.Controls.Add(Me.panCen)
        Me.Controls.Add(Me.panRig)
        Me.Controls.Add(Me.panLef)
        Me.Controls.Add(Me.panBot)
        Me.Controls.Add(Me.panTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelMarcoUTM"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.NumericUpDown_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.NumericUpDown_5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMarcos.ResumeLayout(False)
        Me.grp_3.ResumeLayout(False)
        Me.grp_3.PerformLayout()
        Me.grp_2.ResumeLayout(False)
        Me.grp_2.PerformLayout()
        Me.grp_1.ResumeLayout(False)
        Me.grp_1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents btnAceptar_0 As System.Windows.Forms.Button
    Public WithEvents btnAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
    Friend WithEvents panMarcos As System.Windows.Forms.Panel
    Friend WithEvents grp_3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblUTM_14 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_13 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_12 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblHuso_1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents grp_2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblUTM_34 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_33 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_32 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_31 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblHuso_3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grp_1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblUTM_24 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_23 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_22 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_21 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblHuso_2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents picPan As System.Windows.Forms.Panel
    Friend WithEvents NumericUpDown_4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnMapa_2 As System.Windows.Forms.Button
    Friend WithEvents btnMapa_1 As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
End Class
