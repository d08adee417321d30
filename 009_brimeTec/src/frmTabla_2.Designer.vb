<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTabla_2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTabla_2))
        Me.panTop = New System.Windows.Forms.Panel
        Me.panBotonesTop_1 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblInfo = New System.Windows.Forms.Label
        Me.panRigSup = New System.Windows.Forms.Panel
        Me.panLefSup = New System.Windows.Forms.Panel
        Me.panBot = New System.Windows.Forms.Panel
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.panLef = New System.Windows.Forms.Panel
        Me.panRig = New System.Windows.Forms.Panel
        Me.panCen = New System.Windows.Forms.Panel
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView
        Me.panCenTop = New System.Windows.Forms.Panel
        Me.txtCabeza_1 = New System.Windows.Forms.TextBox
        Me.panCenBot = New System.Windows.Forms.Panel
        Me.panBotonesBot_1 = New System.Windows.Forms.Panel
        Me.lblRegistros = New System.Windows.Forms.Label
        Me.btnDatos_13 = New System.Windows.Forms.Button
        Me.btnDatos_14 = New System.Windows.Forms.Button
        Me.btnDatos_12 = New System.Windows.Forms.Button
        Me.btnDatos_11 = New System.Windows.Forms.Button
        Me.chkTab_11 = New System.Windows.Forms.CheckBox
        Me.btnAcc_14 = New System.Windows.Forms.Button
        Me.btnAcc_13 = New System.Windows.Forms.Button
        Me.btnAcc_12 = New System.Windows.Forms.Button
        Me.btnAcc_11 = New System.Windows.Forms.Button
        Me.panTop.SuspendLayout()
        Me.panBotonesTop_1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCenTop.SuspendLayout()
        Me.panCenBot.SuspendLayout()
        Me.panBotonesBot_1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        Me.panTop.Controls.Add(Me.panBotonesTop_1)
        Me.panTop.Controls.Add(Me.panRigSup)
        Me.panTop.Controls.Add(Me.panLefSup)
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
        '
        'panBotonesTop_1
        '
        Me.panBotonesTop_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panBotonesTop_1.Controls.Add(Me.Panel1)
        Me.panBotonesTop_1.Controls.Add(Me.chkTab_11)
        Me.panBotonesTop_1.Controls.Add(Me.btnAcc_14)
        Me.panBotonesTop_1.Controls.Add(Me.btnAcc_13)
        Me.panBotonesTop_1.Controls.Add(Me.btnAcc_12)
        Me.panBotonesTop_1.Controls.Add(Me.btnAcc_11)
        resources.ApplyResources(Me.panBotonesTop_1, "panBotonesTop_1")
        Me.panBotonesTop_1.Name = "panBotonesTop_1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblInfo)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'lblInfo
        '
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.ForeColor = System.Drawing.Color.Maroon
        Me.lblInfo.Name = "lblInfo"
        '
        'panRigSup
        '
        Me.panRigSup.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panRigSup, "panRigSup")
        Me.panRigSup.Name = "panRigSup"
        '
        'panLefSup
        '
        Me.panLefSup.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panLefSup, "panLefSup")
        Me.panLefSup.Name = "panLefSup"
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
        Me.panCen.Controls.Add(Me.DataGridView_1)
        Me.panCen.Controls.Add(Me.panCenTop)
        Me.panCen.Controls.Add(Me.panCenBot)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'panCenTop
        '
        Me.panCenTop.Controls.Add(Me.txtCabeza_1)
        resources.ApplyResources(Me.panCenTop, "panCenTop")
        Me.panCenTop.Name = "panCenTop"
        '
        'txtCabeza_1
        '
        resources.ApplyResources(Me.txtCabeza_1, "txtCabeza_1")
        Me.txtCabeza_1.Name = "txtCabeza_1"
        '
        'panCenBot
        '
        Me.panCenBot.BackColor = System.Drawing.Color.Transparent
        Me.panCenBot.Controls.Add(Me.panBotonesBot_1)
        resources.ApplyResources(Me.panCenBot, "panCenBot")
        Me.panCenBot.Name = "panCenBot"
        '
        'panBotonesBot_1
        '
        resources.ApplyResources(Me.panBotonesBot_1, "panBotonesBot_1")
        Me.panBotonesBot_1.BackColor = System.Drawing.Color.Transparent
        Me.panBotonesBot_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panBotonesBot_1.Controls.Add(Me.lblRegistros)
        Me.panBotonesBot_1.Controls.Add(Me.btnDatos_13)
        Me.panBotonesBot_1.Controls.Add(Me.btnDatos_14)
        Me.panBotonesBot_1.Controls.Add(Me.btnDatos_12)
        Me.panBotonesBot_1.Controls.Add(Me.btnDatos_11)
        Me.panBotonesBot_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.panBotonesBot_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panBotonesBot_1.Name = "panBotonesBot_1"
        Me.panBotonesBot_1.TabStop = True
        '
        'lblRegistros
        '
        Me.lblRegistros.BackColor = System.Drawing.Color.Azure
        Me.lblRegistros.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblRegistros, "lblRegistros")
        Me.lblRegistros.Name = "lblRegistros"
        '
        'btnDatos_13
        '
        Me.btnDatos_13.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDatos_13, "btnDatos_13")
        Me.btnDatos_13.Name = "btnDatos_13"
        Me.btnDatos_13.UseVisualStyleBackColor = False
        '
        'btnDatos_14
        '
        Me.btnDatos_14.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDatos_14, "btnDatos_14")
        Me.btnDatos_14.Name = "btnDatos_14"
        Me.btnDatos_14.UseVisualStyleBackColor = False
        '
        'btnDatos_12
        '
        Me.btnDatos_12.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDatos_12, "btnDatos_12")
        Me.btnDatos_12.Name = "btnDatos_12"
        Me.btnDatos_12.UseVisualStyleBackColor = False
        '
        'btnDatos_11
        '
        Me.btnDatos_11.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDatos_11, "btnDatos_11")
        Me.btnDatos_11.Name = "btnDatos_11"
        Me.btnDatos_11.UseVisualStyleBackColor = False
        '
        'chkTab_11
        '
        resources.ApplyResources(Me.chkTab_11, "chkTab_11")
        Me.chkTab_11.Name = "chkTab_11"
        Me.chkTab_11.UseVisualStyleBackColor = True
        '
        'btnAcc_14
        '
        Me.btnAcc_14.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAcc_14, "btnAcc_14")
        Me.btnAcc_14.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAcc_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcc_14.Name = "btnAcc_14"
        Me.btnAcc_14.UseVisualStyleBackColor = False
        '
        'btnAcc_13
        '
        Me.btnAcc_13.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAcc_13, "btnAcc_13")
        Me.btnAcc_13.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAcc_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcc_13.Name = "btnAcc_13"
        Me.btnAcc_13.UseVisualStyleBackColor = False
        '
        'btnAcc_12
        '
        Me.btnAcc_12.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAcc_12, "btnAcc_12")
        Me.btnAcc_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAcc_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcc_12.Name = "btnAcc_12"
        Me.btnAcc_12.UseVisualStyleBackColor = False
        '
        'btnAcc_11
        '
        Me.btnAcc_11.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAcc_11, "btnAcc_11")
        Me.btnAcc_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAcc_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcc_11.Name = "btnAcc_11"
        Me.btnAcc_11.UseVisualStyleBackColor = False
        '
        'frmTabla_2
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
        Me.Name = "frmTabla_2"
        Me.panTop.ResumeLayout(False)
        Me.panBotonesTop_1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCenTop.ResumeLayout(False)
        Me.panCenTop.PerformLayout()
        Me.panCenBot.ResumeLayout(False)
        Me.panBotonesBot_1.ResumeLayout(False)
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
    Friend WithEvents panBotonesTop_1 As System.Windows.Forms.Panel
    Friend WithEvents chkTab_11 As System.Windows.Forms.CheckBox
    Public WithEvents btnAcc_14 As System.Windows.Forms.Button
    Public WithEvents btnAcc_13 As System.Windows.Forms.Button
    Public WithEvents btnAcc_12 As System.Windows.Forms.Button
    Public WithEvents btnAcc_11 As System.Windows.Forms.Button
    Friend WithEvents panRigSup As System.Windows.Forms.Panel
    Friend WithEvents panLefSup As System.Windows.Forms.Panel
    Friend WithEvents panCenBot As System.Windows.Forms.Panel
    Public WithEvents panBotonesBot_1 As System.Windows.Forms.Panel
    Friend WithEvents btnDatos_12 As System.Windows.Forms.Button
    Friend WithEvents btnDatos_11 As System.Windows.Forms.Button
    Friend WithEvents lblRegistros As System.Windows.Forms.Label
    Friend WithEvents btnDatos_13 As System.Windows.Forms.Button
    Friend WithEvents btnDatos_14 As System.Windows.Forms.Button
    Friend WithEvents panCenTop As System.Windows.Forms.Panel
    Friend WithEvents txtCabeza_1 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class
