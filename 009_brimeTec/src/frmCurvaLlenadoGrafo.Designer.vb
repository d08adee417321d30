Imports braraZo
Imports funGDI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCurvaLlenadoGrafo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCurvaLlenadoGrafo))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.btnAceptar_0 = New System.Windows.Forms.Button()
        Me.btnAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.panMapa = New System.Windows.Forms.Panel()
        Me.picParametros = New System.Windows.Forms.Panel()
        Me.panPar = New System.Windows.Forms.Panel()
        Me.pan_2 = New System.Windows.Forms.Panel()
        Me.lblDatos_2 = New System.Windows.Forms.Label()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.btnAbajo_2 = New System.Windows.Forms.Button()
        Me.btnArriba_2 = New System.Windows.Forms.Button()
        Me.lblUnis_2 = New System.Windows.Forms.Label()
        Me.txtInc_2 = New System.Windows.Forms.TextBox()
        Me.lblInc_2 = New System.Windows.Forms.Label()
        Me.pan_1 = New System.Windows.Forms.Panel()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.btnAbajo_1 = New System.Windows.Forms.Button()
        Me.btnArriba_1 = New System.Windows.Forms.Button()
        Me.txtInc_1 = New System.Windows.Forms.TextBox()
        Me.lblInc_1 = New System.Windows.Forms.Label()
        Me.lblDatos_1 = New System.Windows.Forms.Label()
        Me.pan_0 = New System.Windows.Forms.Panel()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.btnAbajo_0 = New System.Windows.Forms.Button()
        Me.btnArriba_0 = New System.Windows.Forms.Button()
        Me.txtInc_0 = New System.Windows.Forms.TextBox()
        Me.lblInc_0 = New System.Windows.Forms.Label()
        Me.lblDatos_0 = New System.Windows.Forms.Label()
        Me.picTitulo_2 = New braraZo.ctlPanelRelleno()
        Me.btnTitulo_12 = New System.Windows.Forms.Button()
        Me.lblTitulo_2 = New System.Windows.Forms.Label()
        Me.btnTitulo_11 = New System.Windows.Forms.Button()
        Me.picMapa = New System.Windows.Forms.PictureBox()
        Me.panDatos = New System.Windows.Forms.Panel()
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView()
        Me.panParam = New System.Windows.Forms.Panel()
        Me.grpAltura = New System.Windows.Forms.GroupBox()
        Me.optAltura_2 = New System.Windows.Forms.RadioButton()
        Me.optAltura_1 = New System.Windows.Forms.RadioButton()
        Me.panEcuacion = New System.Windows.Forms.Panel()
        Me.txtDatos_19 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtDatos_18 = New System.Windows.Forms.TextBox()
        Me.txtDatos_17 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.panRadioBut = New System.Windows.Forms.Panel()
        Me.btnExpand = New System.Windows.Forms.Button()
        Me.optCurva_2 = New System.Windows.Forms.RadioButton()
        Me.optCurva_1 = New System.Windows.Forms.RadioButton()
        Me.mnuPop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopInc_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopInc_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHerExc_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerExc_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerExc_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.panMapa.SuspendLayout()
        Me.picParametros.SuspendLayout()
        Me.panPar.SuspendLayout()
        Me.pan_2.SuspendLayout()
        Me.pan_1.SuspendLayout()
        Me.pan_0.SuspendLayout()
        Me.picTitulo_2.SuspendLayout()
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDatos.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panParam.SuspendLayout()
        Me.grpAltura.SuspendLayout()
        Me.panEcuacion.SuspendLayout()
        Me.panRadioBut.SuspendLayout()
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
        Me.panCen.Controls.Add(Me.panMapa)
        Me.panCen.Controls.Add(Me.panDatos)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'panMapa
        '
        Me.panMapa.Controls.Add(Me.picParametros)
        Me.panMapa.Controls.Add(Me.picMapa)
        resources.ApplyResources(Me.panMapa, "panMapa")
        Me.panMapa.Name = "panMapa"
        '
        'picParametros
        '
        Me.picParametros.BackColor = System.Drawing.SystemColors.Info
        Me.picParametros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picParametros.Controls.Add(Me.panPar)
        Me.picParametros.Controls.Add(Me.picTitulo_2)
        resources.ApplyResources(Me.picParametros, "picParametros")
        Me.picParametros.Name = "picParametros"
        '
        'panPar
        '
        Me.panPar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panPar.Controls.Add(Me.pan_2)
        Me.panPar.Controls.Add(Me.pan_1)
        Me.panPar.Controls.Add(Me.pan_0)
        resources.ApplyResources(Me.panPar, "panPar")
        Me.panPar.Name = "panPar"
        '
        'pan_2
        '
        Me.pan_2.BackColor = System.Drawing.Color.Transparent
        Me.pan_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pan_2.Controls.Add(Me.lblDatos_2)
        Me.pan_2.Controls.Add(Me.txtDatos_2)
        Me.pan_2.Controls.Add(Me.btnAbajo_2)
        Me.pan_2.Controls.Add(Me.btnArriba_2)
        Me.pan_2.Controls.Add(Me.lblUnis_2)
        Me.pan_2.Controls.Add(Me.txtInc_2)
        Me.pan_2.Controls.Add(Me.lblInc_2)
        resources.ApplyResources(Me.pan_2, "pan_2")
        Me.pan_2.Name = "pan_2"
        '
        'lblDatos_2
        '
        resources.ApplyResources(Me.lblDatos_2, "lblDatos_2")
        Me.lblDatos_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDatos_2.Name = "lblDatos_2"
        '
        'txtDatos_2
        '
        resources.ApplyResources(Me.txtDatos_2, "txtDatos_2")
        Me.txtDatos_2.Name = "txtDatos_2"
        '
        'btnAbajo_2
        '
        resources.ApplyResources(Me.btnAbajo_2, "btnAbajo_2")
        Me.btnAbajo_2.Name = "btnAbajo_2"
        Me.btnAbajo_2.UseVisualStyleBackColor = True
        '
        'btnArriba_2
        '
        resources.ApplyResources(Me.btnArriba_2, "btnArriba_2")
        Me.btnArriba_2.Name = "btnArriba_2"
        Me.btnArriba_2.UseVisualStyleBackColor = True
        '
        'lblUnis_2
        '
        resources.ApplyResources(Me.lblUnis_2, "lblUnis_2")
        Me.lblUnis_2.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnis_2.Name = "lblUnis_2"
        '
        'txtInc_2
        '
        resources.ApplyResources(Me.txtInc_2, "txtInc_2")
        Me.txtInc_2.BackColor = System.Drawing.SystemColors.Info
        Me.txtInc_2.Name = "txtInc_2"
        '
        'lblInc_2
        '
        resources.ApplyResources(Me.lblInc_2, "lblInc_2")
        Me.lblInc_2.BackColor = System.Drawing.SystemColors.Info
        Me.lblInc_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInc_2.Name = "lblInc_2"
        '
        'pan_1
        '
        Me.pan_1.BackColor = System.Drawing.Color.Transparent
        Me.pan_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pan_1.Controls.Add(Me.txtDatos_1)
        Me.pan_1.Controls.Add(Me.btnAbajo_1)
        Me.pan_1.Controls.Add(Me.btnArriba_1)
        Me.pan_1.Controls.Add(Me.txtInc_1)
        Me.pan_1.Controls.Add(Me.lblInc_1)
        Me.pan_1.Controls.Add(Me.lblDatos_1)
        resources.ApplyResources(Me.pan_1, "pan_1")
        Me.pan_1.Name = "pan_1"
        '
        'txtDatos_1
        '
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'btnAbajo_1
        '
        resources.ApplyResources(Me.btnAbajo_1, "btnAbajo_1")
        Me.btnAbajo_1.Name = "btnAbajo_1"
        Me.btnAbajo_1.UseVisualStyleBackColor = True
        '
        'btnArriba_1
        '
        resources.ApplyResources(Me.btnArriba_1, "btnArriba_1")
        Me.btnArriba_1.Name = "btnArriba_1"
        Me.btnArriba_1.UseVisualStyleBackColor = True
        '
        'txtInc_1
        '
        resources.ApplyResources(Me.txtInc_1, "txtInc_1")
        Me.txtInc_1.BackColor = System.Drawing.SystemColors.Info
        Me.txtInc_1.Name = "txtInc_1"
        '
        'lblInc_1
        '
        resources.ApplyResources(Me.lblInc_1, "lblInc_1")
        Me.lblInc_1.BackColor = System.Drawing.SystemColors.Info
        Me.lblInc_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInc_1.Name = "lblInc_1"
        '
        'lblDatos_1
        '
        resources.ApplyResources(Me.lblDatos_1, "lblDatos_1")
        Me.lblDatos_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDatos_1.Name = "lblDatos_1"
        '
        'pan_0
        '
        Me.pan_0.BackColor = System.Drawing.Color.Transparent
        Me.pan_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pan_0.Controls.Add(Me.txtDatos_0)
        Me.pan_0.Controls.Add(Me.btnAbajo_0)
        Me.pan_0.Controls.Add(Me.btnArriba_0)
        Me.pan_0.Controls.Add(Me.txtInc_0)
        Me.pan_0.Controls.Add(Me.lblInc_0)
        Me.pan_0.Controls.Add(Me.lblDatos_0)
        resources.ApplyResources(Me.pan_0, "pan_0")
        Me.pan_0.Name = "pan_0"
        '
        'txtDatos_0
        '
        resources.ApplyResources(Me.txtDatos_0, "txtDatos_0")
        Me.txtDatos_0.Name = "txtDatos_0"
        '
        'btnAbajo_0
        '
        resources.ApplyResources(Me.btnAbajo_0, "btnAbajo_0")
        Me.btnAbajo_0.Name = "btnAbajo_0"
        Me.btnAbajo_0.UseVisualStyleBackColor = True
        '
        'btnArriba_0
        '
        resources.ApplyResources(Me.btnArriba_0, "btnArriba_0")
        Me.btnArriba_0.Name = "btnArriba_0"
        Me.btnArriba_0.UseVisualStyleBackColor = True
        '
        'txtInc_0
        '
        resources.ApplyResources(Me.txtInc_0, "txtInc_0")
        Me.txtInc_0.BackColor = System.Drawing.SystemColors.Info
        Me.txtInc_0.Name = "txtInc_0"
        '
        'lblInc_0
        '
        resources.ApplyResources(Me.lblInc_0, "lblInc_0")
        Me.lblInc_0.BackColor = System.Drawing.SystemColors.Info
        Me.lblInc_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInc_0.Name = "lblInc_0"
        '
        'lblDatos_0
        '
        resources.ApplyResources(Me.lblDatos_0, "lblDatos_0")
        Me.lblDatos_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDatos_0.Name = "lblDatos_0"
        '
        'picTitulo_2
        '
        Me.picTitulo_2.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.picTitulo_2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.picTitulo_2.Controls.Add(Me.btnTitulo_12)
        Me.picTitulo_2.Controls.Add(Me.lblTitulo_2)
        Me.picTitulo_2.Controls.Add(Me.btnTitulo_11)
        Me.picTitulo_2.DegradadoCentral = False
        resources.ApplyResources(Me.picTitulo_2, "picTitulo_2")
        Me.picTitulo_2.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.picTitulo_2.Name = "picTitulo_2"
        '
        'btnTitulo_12
        '
        Me.btnTitulo_12.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnTitulo_12, "btnTitulo_12")
        Me.btnTitulo_12.Name = "btnTitulo_12"
        Me.btnTitulo_12.UseVisualStyleBackColor = False
        '
        'lblTitulo_2
        '
        Me.lblTitulo_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitulo_2, "lblTitulo_2")
        Me.lblTitulo_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTitulo_2.Name = "lblTitulo_2"
        '
        'btnTitulo_11
        '
        Me.btnTitulo_11.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnTitulo_11, "btnTitulo_11")
        Me.btnTitulo_11.Name = "btnTitulo_11"
        Me.btnTitulo_11.UseVisualStyleBackColor = False
        '
        'picMapa
        '
        Me.picMapa.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picMapa, "picMapa")
        Me.picMapa.Name = "picMapa"
        Me.picMapa.TabStop = False
        '
        'panDatos
        '
        Me.panDatos.Controls.Add(Me.DataGridView_1)
        Me.panDatos.Controls.Add(Me.panParam)
        Me.panDatos.Controls.Add(Me.panRadioBut)
        resources.ApplyResources(Me.panDatos, "panDatos")
        Me.panDatos.Name = "panDatos"
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'panParam
        '
        Me.panParam.BackColor = System.Drawing.Color.Transparent
        Me.panParam.Controls.Add(Me.grpAltura)
        Me.panParam.Controls.Add(Me.panEcuacion)
        resources.ApplyResources(Me.panParam, "panParam")
        Me.panParam.Name = "panParam"
        '
        'grpAltura
        '
        Me.grpAltura.Controls.Add(Me.optAltura_2)
        Me.grpAltura.Controls.Add(Me.optAltura_1)
        resources.ApplyResources(Me.grpAltura, "grpAltura")
        Me.grpAltura.Name = "grpAltura"
        Me.grpAltura.TabStop = False
        '
        'optAltura_2
        '
        resources.ApplyResources(Me.optAltura_2, "optAltura_2")
        Me.optAltura_2.Name = "optAltura_2"
        Me.optAltura_2.TabStop = True
        Me.optAltura_2.UseVisualStyleBackColor = True
        '
        'optAltura_1
        '
        resources.ApplyResources(Me.optAltura_1, "optAltura_1")
        Me.optAltura_1.Name = "optAltura_1"
        Me.optAltura_1.TabStop = True
        Me.optAltura_1.UseVisualStyleBackColor = True
        '
        'panEcuacion
        '
        Me.panEcuacion.Controls.Add(Me.txtDatos_19)
        Me.panEcuacion.Controls.Add(Me.Label43)
        Me.panEcuacion.Controls.Add(Me.txtDatos_18)
        Me.panEcuacion.Controls.Add(Me.txtDatos_17)
        Me.panEcuacion.Controls.Add(Me.Label6)
        Me.panEcuacion.Controls.Add(Me.Label5)
        Me.panEcuacion.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.panEcuacion, "panEcuacion")
        Me.panEcuacion.Name = "panEcuacion"
        '
        'txtDatos_19
        '
        Me.txtDatos_19.AcceptsReturn = True
        Me.txtDatos_19.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_19.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_19, "txtDatos_19")
        Me.txtDatos_19.Name = "txtDatos_19"
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label43.Name = "Label43"
        '
        'txtDatos_18
        '
        Me.txtDatos_18.AcceptsReturn = True
        Me.txtDatos_18.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_18.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_18, "txtDatos_18")
        Me.txtDatos_18.Name = "txtDatos_18"
        '
        'txtDatos_17
        '
        Me.txtDatos_17.AcceptsReturn = True
        Me.txtDatos_17.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_17.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_17, "txtDatos_17")
        Me.txtDatos_17.Name = "txtDatos_17"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Maroon
        Me.Label4.Name = "Label4"
        '
        'panRadioBut
        '
        Me.panRadioBut.BackColor = System.Drawing.Color.Transparent
        Me.panRadioBut.Controls.Add(Me.btnExpand)
        Me.panRadioBut.Controls.Add(Me.optCurva_2)
        Me.panRadioBut.Controls.Add(Me.optCurva_1)
        resources.ApplyResources(Me.panRadioBut, "panRadioBut")
        Me.panRadioBut.Name = "panRadioBut"
        '
        'btnExpand
        '
        resources.ApplyResources(Me.btnExpand, "btnExpand")
        Me.btnExpand.BackgroundImage = My.Resources.Resources.navigate_left
        Me.btnExpand.Name = "btnExpand"
        Me.btnExpand.UseVisualStyleBackColor = True
        '
        'optCurva_2
        '
        resources.ApplyResources(Me.optCurva_2, "optCurva_2")
        Me.optCurva_2.Name = "optCurva_2"
        Me.optCurva_2.TabStop = True
        Me.optCurva_2.UseVisualStyleBackColor = True
        '
        'optCurva_1
        '
        resources.ApplyResources(Me.optCurva_1, "optCurva_1")
        Me.optCurva_1.Name = "optCurva_1"
        Me.optCurva_1.TabStop = True
        Me.optCurva_1.UseVisualStyleBackColor = True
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
        'Timer1
        '
        '
        'frmCurvaLlenadoGrafo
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCurvaLlenadoGrafo"
        Me.ShowInTaskbar = False
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.panMapa.ResumeLayout(False)
        Me.picParametros.ResumeLayout(False)
        Me.panPar.ResumeLayout(False)
        Me.pan_2.ResumeLayout(False)
        Me.pan_2.PerformLayout()
        Me.pan_1.ResumeLayout(False)
        Me.pan_1.PerformLayout()
        Me.pan_0.ResumeLayout(False)
        Me.pan_0.PerformLayout()
        Me.picTitulo_2.ResumeLayout(False)
        CType(Me.picMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDatos.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panParam.ResumeLayout(False)
        Me.grpAltura.ResumeLayout(False)
        Me.grpAltura.PerformLayout()
        Me.panEcuacion.ResumeLayout(False)
        Me.panEcuacion.PerformLayout()
        Me.panRadioBut.ResumeLayout(False)
        Me.panRadioBut.PerformLayout()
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
    Friend WithEvents panDatos As System.Windows.Forms.Panel
    Friend WithEvents panRadioBut As System.Windows.Forms.Panel
    Friend WithEvents optCurva_1 As System.Windows.Forms.RadioButton
    Friend WithEvents panMapa As System.Windows.Forms.Panel
    Friend WithEvents picMapa As System.Windows.Forms.PictureBox
    Friend WithEvents panParam As System.Windows.Forms.Panel
    Friend WithEvents optCurva_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents txtDatos_19 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents txtDatos_18 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_17 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnExpand As System.Windows.Forms.Button
    Friend WithEvents mnuPop As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopInc_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopInc_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHerExc_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerExc_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerExc_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpAltura As System.Windows.Forms.GroupBox
    Friend WithEvents optAltura_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optAltura_1 As System.Windows.Forms.RadioButton
    Friend WithEvents panEcuacion As System.Windows.Forms.Panel
    Friend WithEvents picParametros As System.Windows.Forms.Panel
    Friend WithEvents panPar As System.Windows.Forms.Panel
    Friend WithEvents pan_2 As System.Windows.Forms.Panel
    Friend WithEvents lblDatos_2 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Friend WithEvents btnAbajo_2 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_2 As System.Windows.Forms.Button
    Public WithEvents lblUnis_2 As System.Windows.Forms.Label
    Friend WithEvents txtInc_2 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_2 As System.Windows.Forms.Label
    Friend WithEvents pan_1 As System.Windows.Forms.Panel
    Friend WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents btnAbajo_1 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_1 As System.Windows.Forms.Button
    Friend WithEvents txtInc_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_1 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_1 As System.Windows.Forms.Label
    Friend WithEvents pan_0 As System.Windows.Forms.Panel
    Friend WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Friend WithEvents btnAbajo_0 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_0 As System.Windows.Forms.Button
    Friend WithEvents txtInc_0 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_0 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_0 As System.Windows.Forms.Label
    Friend WithEvents picTitulo_2 As braraZo.ctlPanelRelleno
    Friend WithEvents btnTitulo_12 As System.Windows.Forms.Button
    Friend WithEvents lblTitulo_2 As System.Windows.Forms.Label
    Friend WithEvents btnTitulo_11 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
