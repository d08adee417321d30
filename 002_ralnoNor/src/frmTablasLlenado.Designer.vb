<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTablasLlenado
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTablasLlenado))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_9 = New System.Windows.Forms.Label()
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox()
        Me.lblCombo_1 = New System.Windows.Forms.Label()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.cmdOpera_3 = New System.Windows.Forms.Button()
        Me.cmdOpera_2 = New System.Windows.Forms.Button()
        Me.cmdOpera_1 = New System.Windows.Forms.Button()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.cmdTabla = New System.Windows.Forms.Button()
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox()
        Me.cmdBuscar_0 = New System.Windows.Forms.Button()
        Me.lblRotulo_8 = New System.Windows.Forms.Label()
        Me.lblDatos_7 = New System.Windows.Forms.Label()
        Me.lblRotulo_7 = New System.Windows.Forms.Label()
        Me.lblUnis_2 = New System.Windows.Forms.Label()
        Me.txtDatos_4 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_6 = New System.Windows.Forms.Label()
        Me.lblUnis_1 = New System.Windows.Forms.Label()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_5 = New System.Windows.Forms.Label()
        Me.grpPiezometro = New System.Windows.Forms.GroupBox()
        Me.lblDatos_6 = New System.Windows.Forms.Label()
        Me.lblDatos_5 = New System.Windows.Forms.Label()
        Me.lblDatos_4 = New System.Windows.Forms.Label()
        Me.cmdAccion = New System.Windows.Forms.Button()
        Me.lblRotulo_4 = New System.Windows.Forms.Label()
        Me.lblRotulo_3 = New System.Windows.Forms.Label()
        Me.lblRotulo_2 = New System.Windows.Forms.Label()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.panInventa = New System.Windows.Forms.Panel()
        Me.lblDatos_3 = New System.Windows.Forms.Label()
        Me.lblDatos_1 = New System.Windows.Forms.Label()
        Me.lblDatos_2 = New System.Windows.Forms.Label()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_10 = New System.Windows.Forms.Label()
        Me.panSectores = New System.Windows.Forms.Panel()
        Me.chkDatos_1 = New System.Windows.Forms.CheckBox()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.panNombre = New System.Windows.Forms.Panel()
        Me.btnSiNo_0 = New System.Windows.Forms.Button()
        Me.btnSiNo_1 = New System.Windows.Forms.Button()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.cmbDatos_2 = New System.Windows.Forms.ComboBox()
        Me.lblCombo_2 = New System.Windows.Forms.Label()
        Me.panTop.SuspendLayout
        Me.panBot.SuspendLayout
        Me.picAceptar.SuspendLayout
        Me.panLef.SuspendLayout
        Me.panCen.SuspendLayout
        Me.grpPiezometro.SuspendLayout
        Me.panInventa.SuspendLayout
        Me.panSectores.SuspendLayout
        Me.panNombre.SuspendLayout
        Me.SuspendLayout
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        Me.panTop.Controls.Add(Me.txtDatos_1)
        Me.panTop.Controls.Add(Me.lblRotulo_9)
        Me.panTop.Controls.Add(Me.cmbDatos_1)
        Me.panTop.Controls.Add(Me.lblCombo_1)
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
        '
        'txtDatos_1
        '
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'lblRotulo_9
        '
        resources.ApplyResources(Me.lblRotulo_9, "lblRotulo_9")
        Me.lblRotulo_9.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_9.Name = "lblRotulo_9"
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbDatos_1.FormattingEnabled = true
        resources.ApplyResources(Me.cmbDatos_1, "cmbDatos_1")
        Me.cmbDatos_1.Name = "cmbDatos_1"
        '
        'lblCombo_1
        '
        resources.ApplyResources(Me.lblCombo_1, "lblCombo_1")
        Me.lblCombo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_1.Name = "lblCombo_1"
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
        Me.picAceptar.TabStop = true
        '
        'bbb
        '
        Me.bbb.BackColor = System.Drawing.Color.Transparent
        Me.bbb.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.bbb, "bbb")
        Me.bbb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bbb.Name = "bbb"
        Me.bbb.TabStop = false
        Me.bbb.UseVisualStyleBackColor = false
        '
        'BAceptar_0
        '
        Me.BAceptar_0.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.BAceptar_0, "BAceptar_0")
        Me.BAceptar_0.Name = "BAceptar_0"
        Me.BAceptar_0.UseVisualStyleBackColor = false
        '
        'BAceptar_1
        '
        Me.BAceptar_1.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.BAceptar_1, "BAceptar_1")
        Me.BAceptar_1.Name = "BAceptar_1"
        Me.BAceptar_1.UseVisualStyleBackColor = false
        '
        'panLef
        '
        Me.panLef.BackColor = System.Drawing.Color.Transparent
        Me.panLef.Controls.Add(Me.cmdOpera_3)
        Me.panLef.Controls.Add(Me.cmdOpera_2)
        Me.panLef.Controls.Add(Me.cmdOpera_1)
        resources.ApplyResources(Me.panLef, "panLef")
        Me.panLef.Name = "panLef"
        '
        'cmdOpera_3
        '
        Me.cmdOpera_3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdOpera_3, "cmdOpera_3")
        Me.cmdOpera_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOpera_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpera_3.Name = "cmdOpera_3"
        Me.cmdOpera_3.UseVisualStyleBackColor = false
        '
        'cmdOpera_2
        '
        Me.cmdOpera_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdOpera_2, "cmdOpera_2")
        Me.cmdOpera_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOpera_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpera_2.Name = "cmdOpera_2"
        Me.cmdOpera_2.UseVisualStyleBackColor = false
        '
        'cmdOpera_1
        '
        Me.cmdOpera_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdOpera_1, "cmdOpera_1")
        Me.cmdOpera_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOpera_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpera_1.Name = "cmdOpera_1"
        Me.cmdOpera_1.UseVisualStyleBackColor = false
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
        Me.panCen.Controls.Add(Me.cmdTabla)
        Me.panCen.Controls.Add(Me.txtBuscar_0)
        Me.panCen.Controls.Add(Me.cmdBuscar_0)
        Me.panCen.Controls.Add(Me.lblRotulo_8)
        Me.panCen.Controls.Add(Me.lblDatos_7)
        Me.panCen.Controls.Add(Me.lblRotulo_7)
        Me.panCen.Controls.Add(Me.lblUnis_2)
        Me.panCen.Controls.Add(Me.txtDatos_4)
        Me.panCen.Controls.Add(Me.lblRotulo_6)
        Me.panCen.Controls.Add(Me.lblUnis_1)
        Me.panCen.Controls.Add(Me.txtDatos_3)
        Me.panCen.Controls.Add(Me.lblRotulo_5)
        Me.panCen.Controls.Add(Me.grpPiezometro)
        Me.panCen.Controls.Add(Me.txtDatos_2)
        Me.panCen.Controls.Add(Me.lblRotulo_10)
        Me.panCen.Controls.Add(Me.panSectores)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'cmdTabla
        '
        Me.cmdTabla.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.cmdTabla, "cmdTabla")
        Me.cmdTabla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTabla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTabla.Name = "cmdTabla"
        Me.cmdTabla.UseVisualStyleBackColor = false
        '
        'txtBuscar_0
        '
        Me.txtBuscar_0.AcceptsReturn = true
        Me.txtBuscar_0.BackColor = System.Drawing.Color.White
        Me.txtBuscar_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_0.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtBuscar_0, "txtBuscar_0")
        Me.txtBuscar_0.Name = "txtBuscar_0"
        Me.txtBuscar_0.ReadOnly = true
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.cmdBuscar_0, "cmdBuscar_0")
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.UseVisualStyleBackColor = false
        '
        'lblRotulo_8
        '
        resources.ApplyResources(Me.lblRotulo_8, "lblRotulo_8")
        Me.lblRotulo_8.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_8.ForeColor = System.Drawing.Color.Black
        Me.lblRotulo_8.Name = "lblRotulo_8"
        '
        'lblDatos_7
        '
        Me.lblDatos_7.BackColor = System.Drawing.SystemColors.Info
        Me.lblDatos_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblDatos_7, "lblDatos_7")
        Me.lblDatos_7.Name = "lblDatos_7"
        '
        'lblRotulo_7
        '
        resources.ApplyResources(Me.lblRotulo_7, "lblRotulo_7")
        Me.lblRotulo_7.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_7.Name = "lblRotulo_7"
        '
        'lblUnis_2
        '
        resources.ApplyResources(Me.lblUnis_2, "lblUnis_2")
        Me.lblUnis_2.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_2.Name = "lblUnis_2"
        '
        'txtDatos_4
        '
        resources.ApplyResources(Me.txtDatos_4, "txtDatos_4")
        Me.txtDatos_4.Name = "txtDatos_4"
        '
        'lblRotulo_6
        '
        resources.ApplyResources(Me.lblRotulo_6, "lblRotulo_6")
        Me.lblRotulo_6.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_6.Name = "lblRotulo_6"
        '
        'lblUnis_1
        '
        resources.ApplyResources(Me.lblUnis_1, "lblUnis_1")
        Me.lblUnis_1.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnis_1.Name = "lblUnis_1"
        '
        'txtDatos_3
        '
        resources.ApplyResources(Me.txtDatos_3, "txtDatos_3")
        Me.txtDatos_3.Name = "txtDatos_3"
        '
        'lblRotulo_5
        '
        resources.ApplyResources(Me.lblRotulo_5, "lblRotulo_5")
        Me.lblRotulo_5.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_5.Name = "lblRotulo_5"
        '
        'grpPiezometro
        '
        Me.grpPiezometro.BackColor = System.Drawing.Color.Transparent
        Me.grpPiezometro.Controls.Add(Me.lblDatos_6)
        Me.grpPiezometro.Controls.Add(Me.lblDatos_5)
        Me.grpPiezometro.Controls.Add(Me.lblDatos_4)
        Me.grpPiezometro.Controls.Add(Me.cmdAccion)
        Me.grpPiezometro.Controls.Add(Me.lblRotulo_4)
        Me.grpPiezometro.Controls.Add(Me.lblRotulo_3)
        Me.grpPiezometro.Controls.Add(Me.lblRotulo_2)
        Me.grpPiezometro.Controls.Add(Me.lblRotulo_1)
        Me.grpPiezometro.Controls.Add(Me.panInventa)
        resources.ApplyResources(Me.grpPiezometro, "grpPiezometro")
        Me.grpPiezometro.Name = "grpPiezometro"
        Me.grpPiezometro.TabStop = false
        '
        'lblDatos_6
        '
        Me.lblDatos_6.BackColor = System.Drawing.SystemColors.Info
        Me.lblDatos_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblDatos_6, "lblDatos_6")
        Me.lblDatos_6.Name = "lblDatos_6"
        '
        'lblDatos_5
        '
        Me.lblDatos_5.BackColor = System.Drawing.SystemColors.Info
        Me.lblDatos_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblDatos_5, "lblDatos_5")
        Me.lblDatos_5.Name = "lblDatos_5"
        '
        'lblDatos_4
        '
        Me.lblDatos_4.BackColor = System.Drawing.SystemColors.Info
        Me.lblDatos_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblDatos_4, "lblDatos_4")
        Me.lblDatos_4.Name = "lblDatos_4"
        '
        'cmdAccion
        '
        Me.cmdAccion.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.cmdAccion, "cmdAccion")
        Me.cmdAccion.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAccion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccion.Name = "cmdAccion"
        Me.cmdAccion.UseVisualStyleBackColor = false
        '
        'lblRotulo_4
        '
        resources.ApplyResources(Me.lblRotulo_4, "lblRotulo_4")
        Me.lblRotulo_4.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_4.Name = "lblRotulo_4"
        '
        'lblRotulo_3
        '
        resources.ApplyResources(Me.lblRotulo_3, "lblRotulo_3")
        Me.lblRotulo_3.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_3.Name = "lblRotulo_3"
        '
        'lblRotulo_2
        '
        resources.ApplyResources(Me.lblRotulo_2, "lblRotulo_2")
        Me.lblRotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_2.Name = "lblRotulo_2"
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'panInventa
        '
        Me.panInventa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panInventa.Controls.Add(Me.lblDatos_3)
        Me.panInventa.Controls.Add(Me.lblDatos_1)
        Me.panInventa.Controls.Add(Me.lblDatos_2)
        resources.ApplyResources(Me.panInventa, "panInventa")
        Me.panInventa.Name = "panInventa"
        '
        'lblDatos_3
        '
        Me.lblDatos_3.BackColor = System.Drawing.SystemColors.Info
        Me.lblDatos_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblDatos_3, "lblDatos_3")
        Me.lblDatos_3.Name = "lblDatos_3"
        '
        'lblDatos_1
        '
        Me.lblDatos_1.BackColor = System.Drawing.SystemColors.Info
        Me.lblDatos_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'lblDatos_2
        '
        Me.lblDatos_2.BackColor = System.Drawing.SystemColors.Info
        Me.lblDatos_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
        Me.lblDatos_2.Name = "lblDatos_2"
        '
        'txtDatos_2
        '
        resources.ApplyResources(Me.txtDatos_2, "txtDatos_2")
        Me.txtDatos_2.Name = "txtDatos_2"
        '
        'lblRotulo_10
        '
        resources.ApplyResources(Me.lblRotulo_10, "lblRotulo_10")
        Me.lblRotulo_10.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_10.Name = "lblRotulo_10"
        '
        'panSectores
        '
        Me.panSectores.Controls.Add(Me.chkDatos_1)
        Me.panSectores.Controls.Add(Me.btnEdit)
        Me.panSectores.Controls.Add(Me.panNombre)
        Me.panSectores.Controls.Add(Me.cmbDatos_2)
        Me.panSectores.Controls.Add(Me.lblCombo_2)
        resources.ApplyResources(Me.panSectores, "panSectores")
        Me.panSectores.Name = "panSectores"
        '
        'chkDatos_1
        '
        resources.ApplyResources(Me.chkDatos_1, "chkDatos_1")
        Me.chkDatos_1.Name = "chkDatos_1"
        Me.chkDatos_1.UseVisualStyleBackColor = true
        '
        'btnEdit
        '
        Me.btnEdit.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.UseVisualStyleBackColor = false
        '
        'panNombre
        '
        Me.panNombre.BackColor = System.Drawing.Color.Transparent
        Me.panNombre.Controls.Add(Me.btnSiNo_0)
        Me.panNombre.Controls.Add(Me.btnSiNo_1)
        Me.panNombre.Controls.Add(Me.txtDatos_0)
        resources.ApplyResources(Me.panNombre, "panNombre")
        Me.panNombre.Name = "panNombre"
        '
        'btnSiNo_0
        '
        resources.ApplyResources(Me.btnSiNo_0, "btnSiNo_0")
        Me.btnSiNo_0.BackColor = System.Drawing.Color.Transparent
        Me.btnSiNo_0.Name = "btnSiNo_0"
        Me.btnSiNo_0.UseVisualStyleBackColor = false
        '
        'btnSiNo_1
        '
        resources.ApplyResources(Me.btnSiNo_1, "btnSiNo_1")
        Me.btnSiNo_1.BackColor = System.Drawing.Color.Transparent
        Me.btnSiNo_1.Name = "btnSiNo_1"
        Me.btnSiNo_1.UseVisualStyleBackColor = false
        '
        'txtDatos_0
        '
        resources.ApplyResources(Me.txtDatos_0, "txtDatos_0")
        Me.txtDatos_0.Name = "txtDatos_0"
        '
        'cmbDatos_2
        '
        Me.cmbDatos_2.FormattingEnabled = true
        resources.ApplyResources(Me.cmbDatos_2, "cmbDatos_2")
        Me.cmbDatos_2.Name = "cmbDatos_2"
        '
        'lblCombo_2
        '
        resources.ApplyResources(Me.lblCombo_2, "lblCombo_2")
        Me.lblCombo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCombo_2.Name = "lblCombo_2"
        '
        'frmTablasLlenado
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129,Byte),Integer), CType(CType(169,Byte),Integer), CType(CType(226,Byte),Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221,Byte),Integer), CType(CType(236,Byte),Integer), CType(CType(254,Byte),Integer))
        Me.CancelButton = Me.BAceptar_0
        Me.Controls.Add(Me.panCen)
        Me.Controls.Add(Me.panRig)
        Me.Controls.Add(Me.panLef)
        Me.Controls.Add(Me.panBot)
        Me.Controls.Add(Me.panTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmTablasLlenado"
        Me.ShowInTaskbar = false
        Me.panTop.ResumeLayout(false)
        Me.panTop.PerformLayout
        Me.panBot.ResumeLayout(false)
        Me.picAceptar.ResumeLayout(false)
        Me.panLef.ResumeLayout(false)
        Me.panCen.ResumeLayout(false)
        Me.panCen.PerformLayout
        Me.grpPiezometro.ResumeLayout(false)
        Me.grpPiezometro.PerformLayout
        Me.panInventa.ResumeLayout(false)
        Me.panSectores.ResumeLayout(false)
        Me.panSectores.PerformLayout
        Me.panNombre.ResumeLayout(false)
        Me.panNombre.PerformLayout
        Me.ResumeLayout(false)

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
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_1 As System.Windows.Forms.Label
    Friend WithEvents cmbDatos_2 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_2 As System.Windows.Forms.Label
    Friend WithEvents panSectores As System.Windows.Forms.Panel
    Friend WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_10 As System.Windows.Forms.Label
    Friend WithEvents grpPiezometro As System.Windows.Forms.GroupBox
    Friend WithEvents lblDatos_6 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_5 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_4 As System.Windows.Forms.Label
    Public WithEvents cmdAccion As System.Windows.Forms.Button
    Public WithEvents lblRotulo_4 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_3 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Friend WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents panInventa As System.Windows.Forms.Panel
    Friend WithEvents lblDatos_3 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_1 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_2 As System.Windows.Forms.Label
    Public WithEvents lblUnis_2 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_6 As System.Windows.Forms.Label
    Public WithEvents lblUnis_1 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_5 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_7 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_7 As System.Windows.Forms.Label
    Public WithEvents cmdTabla As System.Windows.Forms.Button
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblRotulo_8 As System.Windows.Forms.Label
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents panNombre As System.Windows.Forms.Panel
    Friend WithEvents btnSiNo_0 As System.Windows.Forms.Button
    Friend WithEvents btnSiNo_1 As System.Windows.Forms.Button
    Friend WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_9 As System.Windows.Forms.Label
    Friend WithEvents chkDatos_1 As System.Windows.Forms.CheckBox
    Public WithEvents cmdOpera_1 As System.Windows.Forms.Button
    Public WithEvents cmdOpera_3 As System.Windows.Forms.Button
    Public WithEvents cmdOpera_2 As System.Windows.Forms.Button
End Class
