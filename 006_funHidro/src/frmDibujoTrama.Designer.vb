<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDibujoTrama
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
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDibujoTrama))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.btnCatalogoTramas = New System.Windows.Forms.Button()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.btnAceptar_0 = New System.Windows.Forms.Button()
        Me.btnAceptar_1 = New System.Windows.Forms.Button()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.panResultado = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optTipoTrama_2 = New System.Windows.Forms.RadioButton()
        Me.optTipoTrama_1 = New System.Windows.Forms.RadioButton()
        Me.panTitulo_2 = New System.Windows.Forms.Panel()
        Me.lblTitulo_2 = New System.Windows.Forms.Label()
        Me.panContenedor_5 = New System.Windows.Forms.Panel()
        Me.picTrama_5 = New System.Windows.Forms.PictureBox()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.panContenedor_4 = New System.Windows.Forms.Panel()
        Me.picTrama_4 = New System.Windows.Forms.PictureBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.panTitulo_1 = New System.Windows.Forms.Panel()
        Me.lblTitulo_1 = New System.Windows.Forms.Label()
        Me.panDetalle = New System.Windows.Forms.Panel()
        Me.panPic_3 = New System.Windows.Forms.Panel()
        Me.panContenedor_3 = New System.Windows.Forms.Panel()
        Me.picTrama_3 = New System.Windows.Forms.PictureBox()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.panScrollV_3 = New System.Windows.Forms.Panel()
        Me.panScrollH_3 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.panCombos_3 = New System.Windows.Forms.Panel()
        Me.panPic_2 = New System.Windows.Forms.Panel()
        Me.panContenedor_2 = New System.Windows.Forms.Panel()
        Me.picTrama_2 = New System.Windows.Forms.PictureBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.panScrollV_2 = New System.Windows.Forms.Panel()
        Me.panScrollH_2 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.panCombos_2 = New System.Windows.Forms.Panel()
        Me.panPic_1 = New System.Windows.Forms.Panel()
        Me.panContenedor_1 = New System.Windows.Forms.Panel()
        Me.picTrama_1 = New System.Windows.Forms.PictureBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.panScrollV_1 = New System.Windows.Forms.Panel()
        Me.VScrollBar_1 = New System.Windows.Forms.VScrollBar()
        Me.panScrollH_1 = New System.Windows.Forms.Panel()
        Me.HScrollBar_2 = New System.Windows.Forms.HScrollBar()
        Me.HScrollBar_1 = New System.Windows.Forms.HScrollBar()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.panCombos_1 = New System.Windows.Forms.Panel()
        Me.cmbDatos_2 = New System.Windows.Forms.ComboBox()
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox()
        Me.mnuPop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPop_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPop_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPop_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.panTop.SuspendLayout()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.panResultado.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.panTitulo_2.SuspendLayout()
        Me.panContenedor_5.SuspendLayout()
        CType(Me.picTrama_5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panContenedor_4.SuspendLayout()
        CType(Me.picTrama_4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitulo_1.SuspendLayout()
        Me.panDetalle.SuspendLayout()
        Me.panPic_3.SuspendLayout()
        Me.panContenedor_3.SuspendLayout()
        CType(Me.picTrama_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPic_2.SuspendLayout()
        Me.panContenedor_2.SuspendLayout()
        CType(Me.picTrama_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPic_1.SuspendLayout()
        Me.panContenedor_1.SuspendLayout()
        CType(Me.picTrama_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panScrollV_1.SuspendLayout()
        Me.panScrollH_1.SuspendLayout()
        Me.panCombos_1.SuspendLayout()
        Me.mnuPop.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.BackColor = System.Drawing.Color.Transparent
        Me.panTop.Controls.Add(Me.btnCatalogoTramas)
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Name = "panTop"
        '
        'btnCatalogoTramas
        '
        resources.ApplyResources(Me.btnCatalogoTramas, "btnCatalogoTramas")
        Me.btnCatalogoTramas.Name = "btnCatalogoTramas"
        Me.btnCatalogoTramas.UseVisualStyleBackColor = True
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
        Me.panCen.Controls.Add(Me.Panel1)
        Me.panCen.Controls.Add(Me.panResultado)
        Me.panCen.Controls.Add(Me.panDetalle)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'panResultado
        '
        Me.panResultado.Controls.Add(Me.Panel22)
        Me.panResultado.Controls.Add(Me.panTitulo_2)
        Me.panResultado.Controls.Add(Me.panContenedor_5)
        Me.panResultado.Controls.Add(Me.panContenedor_4)
        Me.panResultado.Controls.Add(Me.panTitulo_1)
        resources.ApplyResources(Me.panResultado, "panResultado")
        Me.panResultado.Name = "panResultado"
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.Transparent
        Me.Panel22.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.Panel22, "Panel22")
        Me.Panel22.Name = "Panel22"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optTipoTrama_2)
        Me.GroupBox1.Controls.Add(Me.optTipoTrama_1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'optTipoTrama_2
        '
        resources.ApplyResources(Me.optTipoTrama_2, "optTipoTrama_2")
        Me.optTipoTrama_2.Name = "optTipoTrama_2"
        Me.optTipoTrama_2.TabStop = True
        Me.optTipoTrama_2.UseVisualStyleBackColor = True
        '
        'optTipoTrama_1
        '
        resources.ApplyResources(Me.optTipoTrama_1, "optTipoTrama_1")
        Me.optTipoTrama_1.Name = "optTipoTrama_1"
        Me.optTipoTrama_1.TabStop = True
        Me.optTipoTrama_1.UseVisualStyleBackColor = True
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
        'panContenedor_5
        '
        Me.panContenedor_5.BackColor = System.Drawing.Color.Transparent
        Me.panContenedor_5.Controls.Add(Me.picTrama_5)
        Me.panContenedor_5.Controls.Add(Me.Panel21)
        Me.panContenedor_5.Controls.Add(Me.Panel27)
        Me.panContenedor_5.Controls.Add(Me.Panel28)
        Me.panContenedor_5.Controls.Add(Me.Panel32)
        resources.ApplyResources(Me.panContenedor_5, "panContenedor_5")
        Me.panContenedor_5.Name = "panContenedor_5"
        '
        'picTrama_5
        '
        Me.picTrama_5.BackColor = System.Drawing.Color.White
        Me.picTrama_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.picTrama_5, "picTrama_5")
        Me.picTrama_5.Name = "picTrama_5"
        Me.picTrama_5.TabStop = False
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel21, "Panel21")
        Me.Panel21.Name = "Panel21"
        '
        'Panel27
        '
        Me.Panel27.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel27, "Panel27")
        Me.Panel27.Name = "Panel27"
        '
        'Panel28
        '
        Me.Panel28.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel28, "Panel28")
        Me.Panel28.Name = "Panel28"
        '
        'Panel32
        '
        Me.Panel32.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel32, "Panel32")
        Me.Panel32.Name = "Panel32"
        '
        'panContenedor_4
        '
        Me.panContenedor_4.BackColor = System.Drawing.Color.Transparent
        Me.panContenedor_4.Controls.Add(Me.picTrama_4)
        Me.panContenedor_4.Controls.Add(Me.Panel4)
        Me.panContenedor_4.Controls.Add(Me.Panel15)
        Me.panContenedor_4.Controls.Add(Me.Panel16)
        Me.panContenedor_4.Controls.Add(Me.Panel20)
        resources.ApplyResources(Me.panContenedor_4, "panContenedor_4")
        Me.panContenedor_4.Name = "panContenedor_4"
        '
        'picTrama_4
        '
        Me.picTrama_4.BackColor = System.Drawing.Color.White
        Me.picTrama_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.picTrama_4, "picTrama_4")
        Me.picTrama_4.Name = "picTrama_4"
        Me.picTrama_4.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel15, "Panel15")
        Me.Panel15.Name = "Panel15"
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel16, "Panel16")
        Me.Panel16.Name = "Panel16"
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel20, "Panel20")
        Me.Panel20.Name = "Panel20"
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
        'panDetalle
        '
        Me.panDetalle.Controls.Add(Me.panPic_3)
        Me.panDetalle.Controls.Add(Me.panPic_2)
        Me.panDetalle.Controls.Add(Me.panPic_1)
        resources.ApplyResources(Me.panDetalle, "panDetalle")
        Me.panDetalle.Name = "panDetalle"
        '
        'panPic_3
        '
        Me.panPic_3.Controls.Add(Me.panContenedor_3)
        Me.panPic_3.Controls.Add(Me.panScrollV_3)
        Me.panPic_3.Controls.Add(Me.panScrollH_3)
        Me.panPic_3.Controls.Add(Me.Panel29)
        Me.panPic_3.Controls.Add(Me.Panel30)
        Me.panPic_3.Controls.Add(Me.Panel31)
        Me.panPic_3.Controls.Add(Me.panCombos_3)
        resources.ApplyResources(Me.panPic_3, "panPic_3")
        Me.panPic_3.Name = "panPic_3"
        '
        'panContenedor_3
        '
        Me.panContenedor_3.BackColor = System.Drawing.Color.Gainsboro
        Me.panContenedor_3.Controls.Add(Me.picTrama_3)
        Me.panContenedor_3.Controls.Add(Me.Panel23)
        Me.panContenedor_3.Controls.Add(Me.Panel24)
        Me.panContenedor_3.Controls.Add(Me.Panel25)
        Me.panContenedor_3.Controls.Add(Me.Panel26)
        resources.ApplyResources(Me.panContenedor_3, "panContenedor_3")
        Me.panContenedor_3.Name = "panContenedor_3"
        '
        'picTrama_3
        '
        Me.picTrama_3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picTrama_3, "picTrama_3")
        Me.picTrama_3.Name = "picTrama_3"
        Me.picTrama_3.TabStop = False
        '
        'Panel23
        '
        Me.Panel23.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel23, "Panel23")
        Me.Panel23.Name = "Panel23"
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel24, "Panel24")
        Me.Panel24.Name = "Panel24"
        '
        'Panel25
        '
        Me.Panel25.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel25, "Panel25")
        Me.Panel25.Name = "Panel25"
        '
        'Panel26
        '
        Me.Panel26.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel26, "Panel26")
        Me.Panel26.Name = "Panel26"
        '
        'panScrollV_3
        '
        Me.panScrollV_3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panScrollV_3, "panScrollV_3")
        Me.panScrollV_3.Name = "panScrollV_3"
        '
        'panScrollH_3
        '
        Me.panScrollH_3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panScrollH_3, "panScrollH_3")
        Me.panScrollH_3.Name = "panScrollH_3"
        '
        'Panel29
        '
        Me.Panel29.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel29, "Panel29")
        Me.Panel29.Name = "Panel29"
        '
        'Panel30
        '
        Me.Panel30.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel30, "Panel30")
        Me.Panel30.Name = "Panel30"
        '
        'Panel31
        '
        Me.Panel31.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel31, "Panel31")
        Me.Panel31.Name = "Panel31"
        '
        'panCombos_3
        '
        Me.panCombos_3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panCombos_3, "panCombos_3")
        Me.panCombos_3.Name = "panCombos_3"
        '
        'panPic_2
        '
        Me.panPic_2.Controls.Add(Me.panContenedor_2)
        Me.panPic_2.Controls.Add(Me.panScrollV_2)
        Me.panPic_2.Controls.Add(Me.panScrollH_2)
        Me.panPic_2.Controls.Add(Me.Panel17)
        Me.panPic_2.Controls.Add(Me.Panel18)
        Me.panPic_2.Controls.Add(Me.Panel19)
        Me.panPic_2.Controls.Add(Me.panCombos_2)
        resources.ApplyResources(Me.panPic_2, "panPic_2")
        Me.panPic_2.Name = "panPic_2"
        '
        'panContenedor_2
        '
        Me.panContenedor_2.BackColor = System.Drawing.Color.Gainsboro
        Me.panContenedor_2.Controls.Add(Me.picTrama_2)
        Me.panContenedor_2.Controls.Add(Me.Panel7)
        Me.panContenedor_2.Controls.Add(Me.Panel12)
        Me.panContenedor_2.Controls.Add(Me.Panel13)
        Me.panContenedor_2.Controls.Add(Me.Panel14)
        resources.ApplyResources(Me.panContenedor_2, "panContenedor_2")
        Me.panContenedor_2.Name = "panContenedor_2"
        '
        'picTrama_2
        '
        Me.picTrama_2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picTrama_2, "picTrama_2")
        Me.picTrama_2.Name = "picTrama_2"
        Me.picTrama_2.TabStop = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.Name = "Panel7"
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel12, "Panel12")
        Me.Panel12.Name = "Panel12"
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel13, "Panel13")
        Me.Panel13.Name = "Panel13"
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel14, "Panel14")
        Me.Panel14.Name = "Panel14"
        '
        'panScrollV_2
        '
        Me.panScrollV_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panScrollV_2, "panScrollV_2")
        Me.panScrollV_2.Name = "panScrollV_2"
        '
        'panScrollH_2
        '
        Me.panScrollH_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panScrollH_2, "panScrollH_2")
        Me.panScrollH_2.Name = "panScrollH_2"
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel17, "Panel17")
        Me.Panel17.Name = "Panel17"
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel18, "Panel18")
        Me.Panel18.Name = "Panel18"
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel19, "Panel19")
        Me.Panel19.Name = "Panel19"
        '
        'panCombos_2
        '
        Me.panCombos_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panCombos_2, "panCombos_2")
        Me.panCombos_2.Name = "panCombos_2"
        '
        'panPic_1
        '
        Me.panPic_1.Controls.Add(Me.panContenedor_1)
        Me.panPic_1.Controls.Add(Me.panScrollV_1)
        Me.panPic_1.Controls.Add(Me.panScrollH_1)
        Me.panPic_1.Controls.Add(Me.Panel3)
        Me.panPic_1.Controls.Add(Me.Panel5)
        Me.panPic_1.Controls.Add(Me.Panel6)
        Me.panPic_1.Controls.Add(Me.panCombos_1)
        resources.ApplyResources(Me.panPic_1, "panPic_1")
        Me.panPic_1.Name = "panPic_1"
        '
        'panContenedor_1
        '
        Me.panContenedor_1.BackColor = System.Drawing.Color.Gainsboro
        Me.panContenedor_1.Controls.Add(Me.picTrama_1)
        Me.panContenedor_1.Controls.Add(Me.Panel11)
        Me.panContenedor_1.Controls.Add(Me.Panel10)
        Me.panContenedor_1.Controls.Add(Me.Panel9)
        Me.panContenedor_1.Controls.Add(Me.Panel8)
        resources.ApplyResources(Me.panContenedor_1, "panContenedor_1")
        Me.panContenedor_1.Name = "panContenedor_1"
        '
        'picTrama_1
        '
        Me.picTrama_1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.picTrama_1, "picTrama_1")
        Me.picTrama_1.Name = "picTrama_1"
        Me.picTrama_1.TabStop = False
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel11, "Panel11")
        Me.Panel11.Name = "Panel11"
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel10, "Panel10")
        Me.Panel10.Name = "Panel10"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel9, "Panel9")
        Me.Panel9.Name = "Panel9"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel8, "Panel8")
        Me.Panel8.Name = "Panel8"
        '
        'panScrollV_1
        '
        Me.panScrollV_1.BackColor = System.Drawing.Color.Transparent
        Me.panScrollV_1.Controls.Add(Me.VScrollBar_1)
        resources.ApplyResources(Me.panScrollV_1, "panScrollV_1")
        Me.panScrollV_1.Name = "panScrollV_1"
        '
        'VScrollBar_1
        '
        resources.ApplyResources(Me.VScrollBar_1, "VScrollBar_1")
        Me.VScrollBar_1.Name = "VScrollBar_1"
        '
        'panScrollH_1
        '
        Me.panScrollH_1.BackColor = System.Drawing.Color.Transparent
        Me.panScrollH_1.Controls.Add(Me.HScrollBar_2)
        Me.panScrollH_1.Controls.Add(Me.HScrollBar_1)
        resources.ApplyResources(Me.panScrollH_1, "panScrollH_1")
        Me.panScrollH_1.Name = "panScrollH_1"
        '
        'HScrollBar_2
        '
        resources.ApplyResources(Me.HScrollBar_2, "HScrollBar_2")
        Me.HScrollBar_2.Name = "HScrollBar_2"
        '
        'HScrollBar_1
        '
        resources.ApplyResources(Me.HScrollBar_1, "HScrollBar_1")
        Me.HScrollBar_1.Name = "HScrollBar_1"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'panCombos_1
        '
        Me.panCombos_1.BackColor = System.Drawing.Color.Transparent
        Me.panCombos_1.Controls.Add(Me.cmbDatos_2)
        Me.panCombos_1.Controls.Add(Me.cmbDatos_1)
        resources.ApplyResources(Me.panCombos_1, "panCombos_1")
        Me.panCombos_1.Name = "panCombos_1"
        '
        'cmbDatos_2
        '
        resources.ApplyResources(Me.cmbDatos_2, "cmbDatos_2")
        Me.cmbDatos_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatos_2.Name = "cmbDatos_2"
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbDatos_1, "cmbDatos_1")
        Me.cmbDatos_1.Name = "cmbDatos_1"
        '
        'mnuPop
        '
        Me.mnuPop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPop_1, Me.mnuPop_2, Me.mnuPop_3})
        Me.mnuPop.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.mnuPop, "mnuPop")
        '
        'mnuPop_1
        '
        resources.ApplyResources(Me.mnuPop_1, "mnuPop_1")
        Me.mnuPop_1.Name = "mnuPop_1"
        '
        'mnuPop_2
        '
        resources.ApplyResources(Me.mnuPop_2, "mnuPop_2")
        Me.mnuPop_2.Name = "mnuPop_2"
        '
        'mnuPop_3
        '
        resources.ApplyResources(Me.mnuPop_3, "mnuPop_3")
        Me.mnuPop_3.Name = "mnuPop_3"
        '
        'frmDibujoTrama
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
        Me.Name = "frmDibujoTrama"
        Me.ShowInTaskbar = False
        Me.panTop.ResumeLayout(False)
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.panResultado.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.panTitulo_2.ResumeLayout(False)
        Me.panContenedor_5.ResumeLayout(False)
        CType(Me.picTrama_5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panContenedor_4.ResumeLayout(False)
        CType(Me.picTrama_4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitulo_1.ResumeLayout(False)
        Me.panDetalle.ResumeLayout(False)
        Me.panPic_3.ResumeLayout(False)
        Me.panContenedor_3.ResumeLayout(False)
        CType(Me.picTrama_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPic_2.ResumeLayout(False)
        Me.panContenedor_2.ResumeLayout(False)
        CType(Me.picTrama_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPic_1.ResumeLayout(False)
        Me.panContenedor_1.ResumeLayout(False)
        CType(Me.picTrama_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panScrollV_1.ResumeLayout(False)
        Me.panScrollH_1.ResumeLayout(False)
        Me.panCombos_1.ResumeLayout(False)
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents panResultado As System.Windows.Forms.Panel
    Friend WithEvents panDetalle As System.Windows.Forms.Panel
    Friend WithEvents panPic_1 As System.Windows.Forms.Panel
    Friend WithEvents panContenedor_1 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents panScrollV_1 As System.Windows.Forms.Panel
    Friend WithEvents panScrollH_1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents panCombos_1 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents picTrama_1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDatos_2 As System.Windows.Forms.ComboBox
    Friend WithEvents HScrollBar_2 As System.Windows.Forms.HScrollBar
    Friend WithEvents HScrollBar_1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar_1 As System.Windows.Forms.VScrollBar
    Friend WithEvents mnuPop As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPop_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPop_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPop_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panPic_2 As System.Windows.Forms.Panel
    Friend WithEvents panContenedor_2 As System.Windows.Forms.Panel
    Friend WithEvents picTrama_2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents panScrollV_2 As System.Windows.Forms.Panel
    Friend WithEvents panScrollH_2 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents panCombos_2 As System.Windows.Forms.Panel
    Friend WithEvents panPic_3 As System.Windows.Forms.Panel
    Friend WithEvents panContenedor_3 As System.Windows.Forms.Panel
    Friend WithEvents picTrama_3 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents panScrollV_3 As System.Windows.Forms.Panel
    Friend WithEvents panScrollH_3 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents panCombos_3 As System.Windows.Forms.Panel
    Friend WithEvents panTitulo_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_2 As System.Windows.Forms.Label
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents panContenedor_4 As System.Windows.Forms.Panel
    Friend WithEvents picTrama_4 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents panTitulo_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_1 As System.Windows.Forms.Label
    Friend WithEvents panContenedor_5 As System.Windows.Forms.Panel
    Friend WithEvents picTrama_5 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optTipoTrama_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoTrama_1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnCatalogoTramas As System.Windows.Forms.Button
End Class
