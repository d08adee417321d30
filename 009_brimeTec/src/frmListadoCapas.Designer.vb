<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoCapas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoCapas))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.panDetalle = New System.Windows.Forms.Panel()
        Me.panControles = New System.Windows.Forms.Panel()
        Me.lblDatos_9 = New System.Windows.Forms.Label()
        Me.txtDatos_9 = New System.Windows.Forms.TextBox()
        Me.txtDatos_8 = New System.Windows.Forms.TextBox()
        Me.lblDatos_8 = New System.Windows.Forms.Label()
        Me.txtDatos_7 = New System.Windows.Forms.TextBox()
        Me.lblDatos_7 = New System.Windows.Forms.Label()
        Me.txtDatos_6 = New System.Windows.Forms.TextBox()
        Me.lblDatos_6 = New System.Windows.Forms.Label()
        Me.grpMarco = New System.Windows.Forms.GroupBox()
        Me.lblMarco_22 = New System.Windows.Forms.Label()
        Me.lblMarco_21 = New System.Windows.Forms.Label()
        Me.lblMarco_12 = New System.Windows.Forms.Label()
        Me.lblMarco_11 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblHuso = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtDatos_5 = New System.Windows.Forms.TextBox()
        Me.lblDatos_5 = New System.Windows.Forms.Label()
        Me.txtDatos_4 = New System.Windows.Forms.TextBox()
        Me.lblDatos_4 = New System.Windows.Forms.Label()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.lblDatos_3 = New System.Windows.Forms.Label()
        Me.lblDatos_2 = New System.Windows.Forms.Label()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.lblDatos_1 = New System.Windows.Forms.Label()
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox()
        Me.cmdBuscar_0 = New System.Windows.Forms.Button()
        Me.lblDatos_0 = New System.Windows.Forms.Label()
        Me.panBotones_2 = New System.Windows.Forms.Panel()
        Me.btnAccion_4 = New System.Windows.Forms.Button()
        Me.btnAccion_3 = New System.Windows.Forms.Button()
        Me.btnAccion_2 = New System.Windows.Forms.Button()
        Me.btnAccion_1 = New System.Windows.Forms.Button()
        Me.panSepa = New System.Windows.Forms.Panel()
        Me.btnMueve_2 = New System.Windows.Forms.Button()
        Me.btnMueve_1 = New System.Windows.Forms.Button()
        Me.panTabla = New System.Windows.Forms.Panel()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.btnOtras = New System.Windows.Forms.Button()
        Me.panBotones_1 = New System.Windows.Forms.Panel()
        Me.lblRegistros = New System.Windows.Forms.Label()
        Me.btnDatos_13 = New System.Windows.Forms.Button()
        Me.btnDatos_12 = New System.Windows.Forms.Button()
        Me.btnDatos_11 = New System.Windows.Forms.Button()
        Me.btnDatos_14 = New System.Windows.Forms.Button()
        Me.panBotones = New System.Windows.Forms.Panel()
        Me.btnGestion_4 = New System.Windows.Forms.Button()
        Me.btnGestion_3 = New System.Windows.Forms.Button()
        Me.btnGestion_2 = New System.Windows.Forms.Button()
        Me.btnGestion_1 = New System.Windows.Forms.Button()
        Me.panTitulo_1 = New System.Windows.Forms.Panel()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.panDetalle.SuspendLayout()
        Me.panControles.SuspendLayout()
        Me.grpMarco.SuspendLayout()
        Me.panBotones_2.SuspendLayout()
        Me.panSepa.SuspendLayout()
        Me.panTabla.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBotones_1.SuspendLayout()
        Me.panBotones.SuspendLayout()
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
        Me.panCen.Controls.Add(Me.panDetalle)
        Me.panCen.Controls.Add(Me.panSepa)
        Me.panCen.Controls.Add(Me.panTabla)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'panDetalle
        '
        Me.panDetalle.Controls.Add(Me.panControles)
        Me.panDetalle.Controls.Add(Me.panBotones_2)
        resources.ApplyResources(Me.panDetalle, "panDetalle")
        Me.panDetalle.Name = "panDetalle"
        '
        'panControles
        '
        Me.panControles.Controls.Add(Me.lblDatos_9)
        Me.panControles.Controls.Add(Me.txtDatos_9)
        Me.panControles.Controls.Add(Me.txtDatos_8)
        Me.panControles.Controls.Add(Me.lblDatos_8)
        Me.panControles.Controls.Add(Me.txtDatos_7)
        Me.panControles.Controls.Add(Me.lblDatos_7)
        Me.panControles.Controls.Add(Me.txtDatos_6)
        Me.panControles.Controls.Add(Me.lblDatos_6)
        Me.panControles.Controls.Add(Me.grpMarco)
        Me.panControles.Controls.Add(Me.txtDatos_5)
        Me.panControles.Controls.Add(Me.lblDatos_5)
        Me.panControles.Controls.Add(Me.txtDatos_4)
        Me.panControles.Controls.Add(Me.lblDatos_4)
        Me.panControles.Controls.Add(Me.txtDatos_3)
        Me.panControles.Controls.Add(Me.lblDatos_3)
        Me.panControles.Controls.Add(Me.lblDatos_2)
        Me.panControles.Controls.Add(Me.txtDatos_2)
        Me.panControles.Controls.Add(Me.txtDatos_1)
        Me.panControles.Controls.Add(Me.lblDatos_1)
        Me.panControles.Controls.Add(Me.txtBuscar_0)
        Me.panControles.Controls.Add(Me.cmdBuscar_0)
        Me.panControles.Controls.Add(Me.lblDatos_0)
        resources.ApplyResources(Me.panControles, "panControles")
        Me.panControles.Name = "panControles"
        '
        'lblDatos_9
        '
        resources.ApplyResources(Me.lblDatos_9, "lblDatos_9")
        Me.lblDatos_9.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_9.Name = "lblDatos_9"
        '
        'txtDatos_9
        '
        Me.txtDatos_9.AcceptsReturn = True
        Me.txtDatos_9.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_9.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_9, "txtDatos_9")
        Me.txtDatos_9.Name = "txtDatos_9"
        '
        'txtDatos_8
        '
        Me.txtDatos_8.AcceptsReturn = True
        Me.txtDatos_8.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_8.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtDatos_8, "txtDatos_8")
        Me.txtDatos_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_8.Name = "txtDatos_8"
        '
        'lblDatos_8
        '
        resources.ApplyResources(Me.lblDatos_8, "lblDatos_8")
        Me.lblDatos_8.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_8.Name = "lblDatos_8"
        '
        'txtDatos_7
        '
        Me.txtDatos_7.AcceptsReturn = True
        Me.txtDatos_7.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_7.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_7, "txtDatos_7")
        Me.txtDatos_7.Name = "txtDatos_7"
        '
        'lblDatos_7
        '
        resources.ApplyResources(Me.lblDatos_7, "lblDatos_7")
        Me.lblDatos_7.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_7.Name = "lblDatos_7"
        '
        'txtDatos_6
        '
        Me.txtDatos_6.AcceptsReturn = True
        Me.txtDatos_6.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_6.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_6, "txtDatos_6")
        Me.txtDatos_6.Name = "txtDatos_6"
        '
        'lblDatos_6
        '
        resources.ApplyResources(Me.lblDatos_6, "lblDatos_6")
        Me.lblDatos_6.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_6.Name = "lblDatos_6"
        '
        'grpMarco
        '
        Me.grpMarco.BackColor = System.Drawing.Color.Transparent
        Me.grpMarco.Controls.Add(Me.lblMarco_22)
        Me.grpMarco.Controls.Add(Me.lblMarco_21)
        Me.grpMarco.Controls.Add(Me.lblMarco_12)
        Me.grpMarco.Controls.Add(Me.lblMarco_11)
        Me.grpMarco.Controls.Add(Me.Label15)
        Me.grpMarco.Controls.Add(Me.Label16)
        Me.grpMarco.Controls.Add(Me.lblHuso)
        Me.grpMarco.Controls.Add(Me.Label17)
        Me.grpMarco.Controls.Add(Me.Label18)
        resources.ApplyResources(Me.grpMarco, "grpMarco")
        Me.grpMarco.Name = "grpMarco"
        Me.grpMarco.TabStop = False
        '
        'lblMarco_22
        '
        Me.lblMarco_22.BackColor = System.Drawing.Color.White
        Me.lblMarco_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMarco_22, "lblMarco_22")
        Me.lblMarco_22.Name = "lblMarco_22"
        '
        'lblMarco_21
        '
        Me.lblMarco_21.BackColor = System.Drawing.Color.White
        Me.lblMarco_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMarco_21, "lblMarco_21")
        Me.lblMarco_21.Name = "lblMarco_21"
        '
        'lblMarco_12
        '
        Me.lblMarco_12.BackColor = System.Drawing.Color.White
        Me.lblMarco_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMarco_12, "lblMarco_12")
        Me.lblMarco_12.Name = "lblMarco_12"
        '
        'lblMarco_11
        '
        Me.lblMarco_11.BackColor = System.Drawing.Color.White
        Me.lblMarco_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMarco_11, "lblMarco_11")
        Me.lblMarco_11.Name = "lblMarco_11"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.ForeColor = System.Drawing.Color.Maroon
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.ForeColor = System.Drawing.Color.Maroon
        Me.Label16.Name = "Label16"
        '
        'lblHuso
        '
        resources.ApplyResources(Me.lblHuso, "lblHuso")
        Me.lblHuso.ForeColor = System.Drawing.Color.Maroon
        Me.lblHuso.Name = "lblHuso"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'txtDatos_5
        '
        Me.txtDatos_5.AcceptsReturn = True
        Me.txtDatos_5.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_5.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_5, "txtDatos_5")
        Me.txtDatos_5.Name = "txtDatos_5"
        '
        'lblDatos_5
        '
        resources.ApplyResources(Me.lblDatos_5, "lblDatos_5")
        Me.lblDatos_5.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_5.Name = "lblDatos_5"
        '
        'txtDatos_4
        '
        Me.txtDatos_4.AcceptsReturn = True
        Me.txtDatos_4.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_4.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtDatos_4, "txtDatos_4")
        Me.txtDatos_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_4.Name = "txtDatos_4"
        '
        'lblDatos_4
        '
        resources.ApplyResources(Me.lblDatos_4, "lblDatos_4")
        Me.lblDatos_4.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_4.Name = "lblDatos_4"
        '
        'txtDatos_3
        '
        Me.txtDatos_3.AcceptsReturn = True
        Me.txtDatos_3.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_3.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtDatos_3, "txtDatos_3")
        Me.txtDatos_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatos_3.Name = "txtDatos_3"
        '
        'lblDatos_3
        '
        resources.ApplyResources(Me.lblDatos_3, "lblDatos_3")
        Me.lblDatos_3.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_3.Name = "lblDatos_3"
        '
        'lblDatos_2
        '
        resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
        Me.lblDatos_2.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_2.Name = "lblDatos_2"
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
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'lblDatos_1
        '
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'txtBuscar_0
        '
        Me.txtBuscar_0.AcceptsReturn = True
        Me.txtBuscar_0.BackColor = System.Drawing.Color.White
        Me.txtBuscar_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBuscar_0.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtBuscar_0, "txtBuscar_0")
        Me.txtBuscar_0.Name = "txtBuscar_0"
        Me.txtBuscar_0.ReadOnly = True
        '
        'cmdBuscar_0
        '
        Me.cmdBuscar_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBuscar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBuscar_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.cmdBuscar_0, "cmdBuscar_0")
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.UseVisualStyleBackColor = False
        '
        'lblDatos_0
        '
        resources.ApplyResources(Me.lblDatos_0, "lblDatos_0")
        Me.lblDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_0.ForeColor = System.Drawing.Color.Black
        Me.lblDatos_0.Name = "lblDatos_0"
        '
        'panBotones_2
        '
        Me.panBotones_2.BackColor = System.Drawing.Color.Transparent
        Me.panBotones_2.Controls.Add(Me.btnAccion_4)
        Me.panBotones_2.Controls.Add(Me.btnAccion_3)
        Me.panBotones_2.Controls.Add(Me.btnAccion_2)
        Me.panBotones_2.Controls.Add(Me.btnAccion_1)
        resources.ApplyResources(Me.panBotones_2, "panBotones_2")
        Me.panBotones_2.Name = "panBotones_2"
        '
        'btnAccion_4
        '
        Me.btnAccion_4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_4, "btnAccion_4")
        Me.btnAccion_4.Name = "btnAccion_4"
        Me.btnAccion_4.UseVisualStyleBackColor = False
        '
        'btnAccion_3
        '
        Me.btnAccion_3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_3, "btnAccion_3")
        Me.btnAccion_3.Name = "btnAccion_3"
        Me.btnAccion_3.UseVisualStyleBackColor = False
        '
        'btnAccion_2
        '
        Me.btnAccion_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_2, "btnAccion_2")
        Me.btnAccion_2.Name = "btnAccion_2"
        Me.btnAccion_2.UseVisualStyleBackColor = False
        '
        'btnAccion_1
        '
        Me.btnAccion_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAccion_1, "btnAccion_1")
        Me.btnAccion_1.Name = "btnAccion_1"
        Me.btnAccion_1.UseVisualStyleBackColor = False
        '
        'panSepa
        '
        Me.panSepa.Controls.Add(Me.btnMueve_2)
        Me.panSepa.Controls.Add(Me.btnMueve_1)
        resources.ApplyResources(Me.panSepa, "panSepa")
        Me.panSepa.Name = "panSepa"
        '
        'btnMueve_2
        '
        resources.ApplyResources(Me.btnMueve_2, "btnMueve_2")
        Me.btnMueve_2.Name = "btnMueve_2"
        Me.btnMueve_2.UseVisualStyleBackColor = True
        '
        'btnMueve_1
        '
        resources.ApplyResources(Me.btnMueve_1, "btnMueve_1")
        Me.btnMueve_1.Name = "btnMueve_1"
        Me.btnMueve_1.UseVisualStyleBackColor = True
        '
        'panTabla
        '
        Me.panTabla.Controls.Add(Me.DataGridView_1)
        Me.panTabla.Controls.Add(Me.panBotones_1)
        Me.panTabla.Controls.Add(Me.btnOtras)
        Me.panTabla.Controls.Add(Me.panBotones)
        Me.panTabla.Controls.Add(Me.panTitulo_1)
        resources.ApplyResources(Me.panTabla, "panTabla")
        Me.panTabla.Name = "panTabla"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'btnOtras
        '
        resources.ApplyResources(Me.btnOtras, "btnOtras")
        Me.btnOtras.Name = "btnOtras"
        Me.btnOtras.UseVisualStyleBackColor = True
        '
        'panBotones_1
        '
        Me.panBotones_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panBotones_1.Controls.Add(Me.lblRegistros)
        Me.panBotones_1.Controls.Add(Me.btnDatos_13)
        Me.panBotones_1.Controls.Add(Me.btnDatos_12)
        Me.panBotones_1.Controls.Add(Me.btnDatos_11)
        Me.panBotones_1.Controls.Add(Me.btnDatos_14)
        resources.ApplyResources(Me.panBotones_1, "panBotones_1")
        Me.panBotones_1.Name = "panBotones_1"
        '
        'lblRegistros
        '
        resources.ApplyResources(Me.lblRegistros, "lblRegistros")
        Me.lblRegistros.BackColor = System.Drawing.Color.White
        Me.lblRegistros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRegistros.Name = "lblRegistros"
        '
        'btnDatos_13
        '
        Me.btnDatos_13.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDatos_13, "btnDatos_13")
        Me.btnDatos_13.Name = "btnDatos_13"
        Me.btnDatos_13.UseVisualStyleBackColor = False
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
        'btnDatos_14
        '
        Me.btnDatos_14.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnDatos_14, "btnDatos_14")
        Me.btnDatos_14.Name = "btnDatos_14"
        Me.btnDatos_14.UseVisualStyleBackColor = False
        '
        'panBotones
        '
        Me.panBotones.BackColor = System.Drawing.Color.Transparent
        Me.panBotones.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panBotones.Controls.Add(Me.btnGestion_4)
        Me.panBotones.Controls.Add(Me.btnGestion_3)
        Me.panBotones.Controls.Add(Me.btnGestion_2)
        Me.panBotones.Controls.Add(Me.btnGestion_1)
        Me.panBotones.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.panBotones, "panBotones")
        Me.panBotones.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panBotones.Name = "panBotones"
        Me.panBotones.TabStop = True
        '
        'btnGestion_4
        '
        resources.ApplyResources(Me.btnGestion_4, "btnGestion_4")
        Me.btnGestion_4.ForeColor = System.Drawing.Color.Red
        Me.btnGestion_4.Name = "btnGestion_4"
        Me.btnGestion_4.UseVisualStyleBackColor = True
        '
        'btnGestion_3
        '
        resources.ApplyResources(Me.btnGestion_3, "btnGestion_3")
        Me.btnGestion_3.ForeColor = System.Drawing.Color.Red
        Me.btnGestion_3.Name = "btnGestion_3"
        Me.btnGestion_3.UseVisualStyleBackColor = True
        '
        'btnGestion_2
        '
        resources.ApplyResources(Me.btnGestion_2, "btnGestion_2")
        Me.btnGestion_2.ForeColor = System.Drawing.Color.Red
        Me.btnGestion_2.Name = "btnGestion_2"
        Me.btnGestion_2.UseVisualStyleBackColor = True
        '
        'btnGestion_1
        '
        resources.ApplyResources(Me.btnGestion_1, "btnGestion_1")
        Me.btnGestion_1.ForeColor = System.Drawing.Color.Red
        Me.btnGestion_1.Name = "btnGestion_1"
        Me.btnGestion_1.UseVisualStyleBackColor = True
        '
        'panTitulo_1
        '
        Me.panTitulo_1.BackColor = System.Drawing.Color.Transparent
        Me.panTitulo_1.Controls.Add(Me.lblTitulo)
        resources.ApplyResources(Me.panTitulo_1, "panTitulo_1")
        Me.panTitulo_1.Name = "panTitulo_1"
        '
        'lblTitulo
        '
        Me.lblTitulo.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitulo, "lblTitulo")
        Me.lblTitulo.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo.Name = "lblTitulo"
        '
        'frmListadoCapas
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
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Metal1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListadoCapas"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.panDetalle.ResumeLayout(False)
        Me.panControles.ResumeLayout(False)
        Me.panControles.PerformLayout()
        Me.grpMarco.ResumeLayout(False)
        Me.grpMarco.PerformLayout()
        Me.panBotones_2.ResumeLayout(False)
        Me.panSepa.ResumeLayout(False)
        Me.panTabla.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBotones_1.ResumeLayout(False)
        Me.panBotones.ResumeLayout(False)
        Me.panTitulo_1.ResumeLayout(False)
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
    Friend WithEvents panDetalle As System.Windows.Forms.Panel
    Friend WithEvents panControles As System.Windows.Forms.Panel
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
    Friend WithEvents panBotones_2 As System.Windows.Forms.Panel
    Friend WithEvents btnAccion_3 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_2 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_1 As System.Windows.Forms.Button
    Friend WithEvents panTabla As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents panBotones_1 As System.Windows.Forms.Panel
    Friend WithEvents lblRegistros As System.Windows.Forms.Label
    Friend WithEvents btnDatos_13 As System.Windows.Forms.Button
    Friend WithEvents btnDatos_12 As System.Windows.Forms.Button
    Friend WithEvents btnDatos_11 As System.Windows.Forms.Button
    Friend WithEvents btnDatos_14 As System.Windows.Forms.Button
    Public WithEvents panBotones As System.Windows.Forms.Panel
    Friend WithEvents btnGestion_4 As System.Windows.Forms.Button
    Friend WithEvents btnGestion_3 As System.Windows.Forms.Button
    Friend WithEvents btnGestion_2 As System.Windows.Forms.Button
    Friend WithEvents btnGestion_1 As System.Windows.Forms.Button
    Friend WithEvents panTitulo_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Public WithEvents lblDatos_2 As System.Windows.Forms.Label
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_1 As System.Windows.Forms.Label
    Public WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_4 As System.Windows.Forms.Label
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_3 As System.Windows.Forms.Label
    Public WithEvents txtDatos_5 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_5 As System.Windows.Forms.Label
    Public WithEvents txtDatos_6 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_6 As System.Windows.Forms.Label
    Friend WithEvents grpMarco As System.Windows.Forms.GroupBox
    Friend WithEvents lblMarco_22 As System.Windows.Forms.Label
    Friend WithEvents lblMarco_21 As System.Windows.Forms.Label
    Friend WithEvents lblMarco_12 As System.Windows.Forms.Label
    Friend WithEvents lblMarco_11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblHuso As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents lblDatos_9 As System.Windows.Forms.Label
    Public WithEvents txtDatos_9 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_8 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_8 As System.Windows.Forms.Label
    Public WithEvents txtDatos_7 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_7 As System.Windows.Forms.Label
    Friend WithEvents panSepa As System.Windows.Forms.Panel
    Friend WithEvents btnMueve_2 As System.Windows.Forms.Button
    Friend WithEvents btnMueve_1 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_4 As System.Windows.Forms.Button
    Friend WithEvents btnOtras As System.Windows.Forms.Button

End Class
