<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCurvasBomba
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCurvasBomba))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.btnAceptar_0 = New System.Windows.Forms.Button()
        Me.btnAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.panTabla_2 = New System.Windows.Forms.Panel()
        Me.panDibujo = New System.Windows.Forms.Panel()
        Me.picMapa = New System.Windows.Forms.PictureBox()
        Me.panDibuBot = New System.Windows.Forms.Panel()
        Me.panBotones_3 = New System.Windows.Forms.Panel()
        Me.lblInfoPar = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.btnAcc_31 = New System.Windows.Forms.Button()
        Me.panDatos = New System.Windows.Forms.Panel()
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox()
        Me.panInfo = New System.Windows.Forms.Panel()
        Me.lblInfo_4 = New System.Windows.Forms.Label()
        Me.lblInfo_3 = New System.Windows.Forms.Label()
        Me.lblInfo_2 = New System.Windows.Forms.Label()
        Me.lblInfo_1 = New System.Windows.Forms.Label()
        Me.panInfoTop = New System.Windows.Forms.Panel()
        Me.lblDatos_1 = New System.Windows.Forms.Label()
        Me.DataGridView_2 = New System.Windows.Forms.DataGridView()
        Me.lblDatos_3 = New System.Windows.Forms.Label()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.lblDatos_2 = New System.Windows.Forms.Label()
        Me.panBotones_2 = New System.Windows.Forms.Panel()
        Me.btnAcc_22 = New System.Windows.Forms.Button()
        Me.btnAcc_21 = New System.Windows.Forms.Button()
        Me.panTitulo_2 = New System.Windows.Forms.Panel()
        Me.lblTitulo_2 = New System.Windows.Forms.Label()
        Me.panSepa_1 = New System.Windows.Forms.Panel()
        Me.panTabla_1 = New System.Windows.Forms.Panel()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.panMover_1 = New System.Windows.Forms.Panel()
        Me.lblRegistros = New System.Windows.Forms.Label()
        Me.btnDatos_13 = New System.Windows.Forms.Button()
        Me.btnDatos_12 = New System.Windows.Forms.Button()
        Me.btnDatos_11 = New System.Windows.Forms.Button()
        Me.btnDatos_14 = New System.Windows.Forms.Button()
        Me.panBotones_1 = New System.Windows.Forms.Panel()
        Me.btnAcc_15 = New System.Windows.Forms.Button()
        Me.btnAcc_14 = New System.Windows.Forms.Button()
        Me.panSepa_11 = New System.Windows.Forms.Panel()
        Me.btnAcc_13 = New System.Windows.Forms.Button()
        Me.btnAcc_12 = New System.Windows.Forms.Button()
        Me.btnAcc_11 = New System.Windows.Forms.Button()
        Me.panTitulo_1 = New System.Windows.Forms.Panel()
        Me.lblTitulo_1 = New System.Windows.Forms.Label()
        Me.mnuPop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopInc_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopInc_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerExc_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerExc_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerExc_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.panTabla_2.SuspendLayout()
        Me.panDibujo.SuspendLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBotones_3.SuspendLayout()
        Me.panDatos.SuspendLayout()
        Me.panInfo.SuspendLayout()
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBotones_2.SuspendLayout()
        Me.panTitulo_2.SuspendLayout()
        Me.panTabla_1.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMover_1.SuspendLayout()
        Me.panBotones_1.SuspendLayout()
        Me.panTitulo_1.SuspendLayout()
        Me.mnuPop.SuspendLayout()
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
        Me.panCen.Controls.Add(Me.panTabla_2)
        Me.panCen.Controls.Add(Me.panSepa_1)
        Me.panCen.Controls.Add(Me.panTabla_1)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'panTabla_2
        '
        Me.panTabla_2.Controls.Add(Me.panDibujo)
        Me.panTabla_2.Controls.Add(Me.panDatos)
        Me.panTabla_2.Controls.Add(Me.panBotones_2)
        Me.panTabla_2.Controls.Add(Me.panTitulo_2)
        resources.ApplyResources(Me.panTabla_2, "panTabla_2")
        Me.panTabla_2.Name = "panTabla_2"
        '
        'panDibujo
        '
        Me.panDibujo.BackColor = System.Drawing.Color.Transparent
        Me.panDibujo.Controls.Add(Me.picMapa)
        Me.panDibujo.Controls.Add(Me.panDibuBot)
        Me.panDibujo.Controls.Add(Me.panBotones_3)
        resources.ApplyResources(Me.panDibujo, "panDibujo")
        Me.panDibujo.Name = "panDibujo"
        '
        'picMapa
        '
        Me.picMapa.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picMapa, "picMapa")
        Me.picMapa.Name = "picMapa"
        Me.picMapa.TabStop = False
        '
        'panDibuBot
        '
        Me.panDibuBot.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panDibuBot, "panDibuBot")
        Me.panDibuBot.Name = "panDibuBot"
        '
        'panBotones_3
        '
        Me.panBotones_3.BackColor = System.Drawing.Color.Transparent
        Me.panBotones_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panBotones_3.Controls.Add(Me.lblInfoPar)
        Me.panBotones_3.Controls.Add(Me.lblInfo)
        Me.panBotones_3.Controls.Add(Me.btnAcc_31)
        Me.panBotones_3.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.panBotones_3, "panBotones_3")
        Me.panBotones_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panBotones_3.Name = "panBotones_3"
        Me.panBotones_3.TabStop = True
        '
        'lblInfoPar
        '
        resources.ApplyResources(Me.lblInfoPar, "lblInfoPar")
        Me.lblInfoPar.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblInfoPar.Name = "lblInfoPar"
        '
        'lblInfo
        '
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblInfo.Name = "lblInfo"
        '
        'btnAcc_31
        '
        Me.btnAcc_31.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAcc_31, "btnAcc_31")
        Me.btnAcc_31.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAcc_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcc_31.Name = "btnAcc_31"
        Me.btnAcc_31.UseVisualStyleBackColor = False
        '
        'panDatos
        '
        Me.panDatos.BackColor = System.Drawing.Color.Transparent
        Me.panDatos.Controls.Add(Me.cmbDatos_1)
        Me.panDatos.Controls.Add(Me.panInfo)
        Me.panDatos.Controls.Add(Me.lblDatos_1)
        Me.panDatos.Controls.Add(Me.DataGridView_2)
        Me.panDatos.Controls.Add(Me.lblDatos_3)
        Me.panDatos.Controls.Add(Me.txtDatos_3)
        Me.panDatos.Controls.Add(Me.txtDatos_2)
        Me.panDatos.Controls.Add(Me.lblDatos_2)
        resources.ApplyResources(Me.panDatos, "panDatos")
        Me.panDatos.Name = "panDatos"
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatos_1.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDatos_1, "cmbDatos_1")
        Me.cmbDatos_1.Name = "cmbDatos_1"
        '
        'panInfo
        '
        Me.panInfo.Controls.Add(Me.lblInfo_4)
        Me.panInfo.Controls.Add(Me.lblInfo_3)
        Me.panInfo.Controls.Add(Me.lblInfo_2)
        Me.panInfo.Controls.Add(Me.lblInfo_1)
        Me.panInfo.Controls.Add(Me.panInfoTop)
        resources.ApplyResources(Me.panInfo, "panInfo")
        Me.panInfo.Name = "panInfo"
        '
        'lblInfo_4
        '
        resources.ApplyResources(Me.lblInfo_4, "lblInfo_4")
        Me.lblInfo_4.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblInfo_4.Name = "lblInfo_4"
        '
        'lblInfo_3
        '
        resources.ApplyResources(Me.lblInfo_3, "lblInfo_3")
        Me.lblInfo_3.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblInfo_3.Name = "lblInfo_3"
        '
        'lblInfo_2
        '
        resources.ApplyResources(Me.lblInfo_2, "lblInfo_2")
        Me.lblInfo_2.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblInfo_2.Name = "lblInfo_2"
        '
        'lblInfo_1
        '
        resources.ApplyResources(Me.lblInfo_1, "lblInfo_1")
        Me.lblInfo_1.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblInfo_1.Name = "lblInfo_1"
        '
        'panInfoTop
        '
        Me.panInfoTop.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panInfoTop, "panInfoTop")
        Me.panInfoTop.Name = "panInfoTop"
        '
        'lblDatos_1
        '
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_1.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'DataGridView_2
        '
        Me.DataGridView_2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_2, "DataGridView_2")
        Me.DataGridView_2.Name = "DataGridView_2"
        '
        'lblDatos_3
        '
        resources.ApplyResources(Me.lblDatos_3, "lblDatos_3")
        Me.lblDatos_3.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_3.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblDatos_3.Name = "lblDatos_3"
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
        'txtDatos_2
        '
        Me.txtDatos_2.AcceptsReturn = True
        Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_2, "txtDatos_2")
        Me.txtDatos_2.Name = "txtDatos_2"
        '
        'lblDatos_2
        '
        resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
        Me.lblDatos_2.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_2.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblDatos_2.Name = "lblDatos_2"
        '
        'panBotones_2
        '
        Me.panBotones_2.BackColor = System.Drawing.Color.Transparent
        Me.panBotones_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panBotones_2.Controls.Add(Me.btnAcc_22)
        Me.panBotones_2.Controls.Add(Me.btnAcc_21)
        Me.panBotones_2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.panBotones_2, "panBotones_2")
        Me.panBotones_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panBotones_2.Name = "panBotones_2"
        Me.panBotones_2.TabStop = True
        '
        'btnAcc_22
        '
        Me.btnAcc_22.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAcc_22, "btnAcc_22")
        Me.btnAcc_22.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAcc_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcc_22.Name = "btnAcc_22"
        Me.btnAcc_22.UseVisualStyleBackColor = False
        '
        'btnAcc_21
        '
        Me.btnAcc_21.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAcc_21, "btnAcc_21")
        Me.btnAcc_21.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAcc_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcc_21.Name = "btnAcc_21"
        Me.btnAcc_21.UseVisualStyleBackColor = False
        '
        'panTitulo_2
        '
        Me.panTitulo_2.BackColor = System.Drawing.Color.Transparent
        Me.panTitulo_2.Controls.Add(Me.lblTitulo_2)
        resources.ApplyResources(Me.panTitulo_2, "panTitulo_2")
        Me.panTitulo_2.Name = "panTitulo_2"
        '
        'lblTitulo_2
        '
        Me.lblTitulo_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitulo_2, "lblTitulo_2")
        Me.lblTitulo_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_2.Name = "lblTitulo_2"
        '
        'panSepa_1
        '
        resources.ApplyResources(Me.panSepa_1, "panSepa_1")
        Me.panSepa_1.Name = "panSepa_1"
        '
        'panTabla_1
        '
        Me.panTabla_1.Controls.Add(Me.DataGridView_1)
        Me.panTabla_1.Controls.Add(Me.panMover_1)
        Me.panTabla_1.Controls.Add(Me.panBotones_1)
        Me.panTabla_1.Controls.Add(Me.panTitulo_1)
        resources.ApplyResources(Me.panTabla_1, "panTabla_1")
        Me.panTabla_1.Name = "panTabla_1"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'panMover_1
        '
        Me.panMover_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panMover_1.Controls.Add(Me.lblRegistros)
        Me.panMover_1.Controls.Add(Me.btnDatos_13)
        Me.panMover_1.Controls.Add(Me.btnDatos_12)
        Me.panMover_1.Controls.Add(Me.btnDatos_11)
        Me.panMover_1.Controls.Add(Me.btnDatos_14)
        resources.ApplyResources(Me.panMover_1, "panMover_1")
        Me.panMover_1.Name = "panMover_1"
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
        'panBotones_1
        '
        Me.panBotones_1.BackColor = System.Drawing.Color.Transparent
        Me.panBotones_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panBotones_1.Controls.Add(Me.btnAcc_15)
        Me.panBotones_1.Controls.Add(Me.btnAcc_14)
        Me.panBotones_1.Controls.Add(Me.panSepa_11)
        Me.panBotones_1.Controls.Add(Me.btnAcc_13)
        Me.panBotones_1.Controls.Add(Me.btnAcc_12)
        Me.panBotones_1.Controls.Add(Me.btnAcc_11)
        Me.panBotones_1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.panBotones_1, "panBotones_1")
        Me.panBotones_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panBotones_1.Name = "panBotones_1"
        Me.panBotones_1.TabStop = True
        '
        'btnAcc_15
        '
        Me.btnAcc_15.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnAcc_15, "btnAcc_15")
        Me.btnAcc_15.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAcc_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcc_15.Name = "btnAcc_15"
        Me.btnAcc_15.UseVisualStyleBackColor = False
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
        'panSepa_11
        '
        Me.panSepa_11.BackColor = System.Drawing.Color.Transparent
        Me.panSepa_11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.panSepa_11, "panSepa_11")
        Me.panSepa_11.Name = "panSepa_11"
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
        'panTitulo_1
        '
        Me.panTitulo_1.BackColor = System.Drawing.Color.Transparent
        Me.panTitulo_1.Controls.Add(Me.lblTitulo_1)
        resources.ApplyResources(Me.panTitulo_1, "panTitulo_1")
        Me.panTitulo_1.Name = "panTitulo_1"
        '
        'lblTitulo_1
        '
        Me.lblTitulo_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitulo_1, "lblTitulo_1")
        Me.lblTitulo_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_1.Name = "lblTitulo_1"
        '
        'mnuPop
        '
        Me.mnuPop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopInc_0, Me.mnuPopInc_1, Me.ToolStripSeparator1, Me.mnuHerExc_0, Me.mnuHerExc_1, Me.mnuHerExc_2})
        Me.mnuPop.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.mnuPop, "mnuPop")
        '
        'mnuPopInc_0
        '
        Me.mnuPopInc_0.Name = "mnuPopInc_0"
        resources.ApplyResources(Me.mnuPopInc_0, "mnuPopInc_0")
        '
        'mnuPopInc_1
        '
        Me.mnuPopInc_1.Name = "mnuPopInc_1"
        resources.ApplyResources(Me.mnuPopInc_1, "mnuPopInc_1")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuHerExc_0
        '
        resources.ApplyResources(Me.mnuHerExc_0, "mnuHerExc_0")
        Me.mnuHerExc_0.Name = "mnuHerExc_0"
        '
        'mnuHerExc_1
        '
        resources.ApplyResources(Me.mnuHerExc_1, "mnuHerExc_1")
        Me.mnuHerExc_1.Name = "mnuHerExc_1"
        '
        'mnuHerExc_2
        '
        resources.ApplyResources(Me.mnuHerExc_2, "mnuHerExc_2")
        Me.mnuHerExc_2.Name = "mnuHerExc_2"
        '
        'frmCurvasBomba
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.ForwardDiagonal
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCurvasBomba"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.panTabla_2.ResumeLayout(False)
        Me.panDibujo.ResumeLayout(False)
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBotones_3.ResumeLayout(False)
        Me.panDatos.ResumeLayout(False)
        Me.panDatos.PerformLayout()
        Me.panInfo.ResumeLayout(False)
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBotones_2.ResumeLayout(False)
        Me.panTitulo_2.ResumeLayout(False)
        Me.panTabla_1.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMover_1.ResumeLayout(False)
        Me.panBotones_1.ResumeLayout(False)
        Me.panTitulo_1.ResumeLayout(False)
        Me.mnuPop.ResumeLayout(False)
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
    Friend WithEvents panTabla_1 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents panMover_1 As System.Windows.Forms.Panel
    Friend WithEvents lblRegistros As System.Windows.Forms.Label
    Friend WithEvents btnDatos_13 As System.Windows.Forms.Button
    Friend WithEvents btnDatos_12 As System.Windows.Forms.Button
    Friend WithEvents btnDatos_11 As System.Windows.Forms.Button
    Friend WithEvents btnDatos_14 As System.Windows.Forms.Button
    Public WithEvents panBotones_1 As System.Windows.Forms.Panel
    Public WithEvents btnAcc_12 As System.Windows.Forms.Button
    Public WithEvents btnAcc_11 As System.Windows.Forms.Button
    Friend WithEvents panTitulo_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_1 As System.Windows.Forms.Label
    Public WithEvents btnAcc_15 As System.Windows.Forms.Button
    Public WithEvents btnAcc_14 As System.Windows.Forms.Button
    Friend WithEvents panSepa_11 As System.Windows.Forms.Panel
    Public WithEvents btnAcc_13 As System.Windows.Forms.Button
    Friend WithEvents panTabla_2 As System.Windows.Forms.Panel
    Friend WithEvents panTitulo_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_2 As System.Windows.Forms.Label
    Public WithEvents panBotones_2 As System.Windows.Forms.Panel
    Public WithEvents btnAcc_22 As System.Windows.Forms.Button
    Public WithEvents btnAcc_21 As System.Windows.Forms.Button
    Friend WithEvents panSepa_1 As System.Windows.Forms.Panel
    Friend WithEvents panDibujo As System.Windows.Forms.Panel
    Public WithEvents panBotones_3 As System.Windows.Forms.Panel
    Public WithEvents btnAcc_31 As System.Windows.Forms.Button
    Friend WithEvents panDatos As System.Windows.Forms.Panel
    Friend WithEvents panDibuBot As System.Windows.Forms.Panel
    Friend WithEvents picMapa As System.Windows.Forms.PictureBox
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_2 As System.Windows.Forms.Label
    Public WithEvents lblDatos_3 As System.Windows.Forms.Label
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_1 As System.Windows.Forms.Label
    Friend WithEvents DataGridView_2 As System.Windows.Forms.DataGridView
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents panInfo As System.Windows.Forms.Panel
    Friend WithEvents lblInfo_1 As System.Windows.Forms.Label
    Friend WithEvents panInfoTop As System.Windows.Forms.Panel
    Friend WithEvents lblInfo_3 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_2 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_4 As System.Windows.Forms.Label
    Friend WithEvents mnuPop As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopInc_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopInc_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHerExc_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerExc_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerExc_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblInfoPar As System.Windows.Forms.Label
End Class
