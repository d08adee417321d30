Partial Public Class frmNumCurva
    Inherits braraZo.ctlFormRelleno

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNumCurva))
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.lblNota_1 = New System.Windows.Forms.Label()
        Me.panFondo = New System.Windows.Forms.Panel()
        Me.panTitulos = New System.Windows.Forms.Panel()
        Me.lblTitu_33 = New System.Windows.Forms.Label()
        Me.lblTitu_34 = New System.Windows.Forms.Label()
        Me.lblTitu_32 = New System.Windows.Forms.Label()
        Me.lblTitu_31 = New System.Windows.Forms.Label()
        Me.lblTitu_3 = New System.Windows.Forms.Label()
        Me.lblTitu_2 = New System.Windows.Forms.Label()
        Me.lblTitu_1 = New System.Windows.Forms.Label()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.panTabla = New System.Windows.Forms.Panel()
        Me.panResalte = New System.Windows.Forms.Panel()
        Me.lblDato_24A = New System.Windows.Forms.Label()
        Me.lblPend_24 = New System.Windows.Forms.Label()
        Me.lblDato_23A = New System.Windows.Forms.Label()
        Me.lblPend_23 = New System.Windows.Forms.Label()
        Me.lblUso_23 = New System.Windows.Forms.Label()
        Me.lblDato_22A = New System.Windows.Forms.Label()
        Me.lblPend_22 = New System.Windows.Forms.Label()
        Me.lblDato_21A = New System.Windows.Forms.Label()
        Me.lblPend_21 = New System.Windows.Forms.Label()
        Me.lblUso_21 = New System.Windows.Forms.Label()
        Me.lblDato_20D = New System.Windows.Forms.Label()
        Me.lblDato_20C = New System.Windows.Forms.Label()
        Me.lblDato_20B = New System.Windows.Forms.Label()
        Me.lblDato_20A = New System.Windows.Forms.Label()
        Me.lblPend_20 = New System.Windows.Forms.Label()
        Me.lblUso_20 = New System.Windows.Forms.Label()
        Me.lblDato_19D = New System.Windows.Forms.Label()
        Me.lblDato_19C = New System.Windows.Forms.Label()
        Me.lblDato_19B = New System.Windows.Forms.Label()
        Me.lblDato_19A = New System.Windows.Forms.Label()
        Me.lblPend_19 = New System.Windows.Forms.Label()
        Me.lblUso_19 = New System.Windows.Forms.Label()
        Me.lblDato_18D = New System.Windows.Forms.Label()
        Me.lblDato_18C = New System.Windows.Forms.Label()
        Me.lblDato_18B = New System.Windows.Forms.Label()
        Me.lblDato_18A = New System.Windows.Forms.Label()
        Me.lblPend_18 = New System.Windows.Forms.Label()
        Me.lblUso_18 = New System.Windows.Forms.Label()
        Me.lblDato_17D = New System.Windows.Forms.Label()
        Me.lblDato_17C = New System.Windows.Forms.Label()
        Me.lblDato_17B = New System.Windows.Forms.Label()
        Me.lblDato_17A = New System.Windows.Forms.Label()
        Me.lblPend_17 = New System.Windows.Forms.Label()
        Me.lblUso_17 = New System.Windows.Forms.Label()
        Me.lblDato_16D = New System.Windows.Forms.Label()
        Me.lblDato_15D = New System.Windows.Forms.Label()
        Me.lblDato_16C = New System.Windows.Forms.Label()
        Me.lblDato_15C = New System.Windows.Forms.Label()
        Me.lblDato_16B = New System.Windows.Forms.Label()
        Me.lblDato_15B = New System.Windows.Forms.Label()
        Me.lblDato_16A = New System.Windows.Forms.Label()
        Me.lblDato_15A = New System.Windows.Forms.Label()
        Me.lblPend_16 = New System.Windows.Forms.Label()
        Me.lblPend_15 = New System.Windows.Forms.Label()
        Me.lblUso_15 = New System.Windows.Forms.Label()
        Me.lblDato_14D = New System.Windows.Forms.Label()
        Me.lblDato_13D = New System.Windows.Forms.Label()
        Me.lblDato_14C = New System.Windows.Forms.Label()
        Me.lblDato_13C = New System.Windows.Forms.Label()
        Me.lblDato_14B = New System.Windows.Forms.Label()
        Me.lblDato_13B = New System.Windows.Forms.Label()
        Me.lblDato_14A = New System.Windows.Forms.Label()
        Me.lblDato_13A = New System.Windows.Forms.Label()
        Me.lblPend_14 = New System.Windows.Forms.Label()
        Me.lblPend_13 = New System.Windows.Forms.Label()
        Me.lblUso_13 = New System.Windows.Forms.Label()
        Me.lblDato_12D = New System.Windows.Forms.Label()
        Me.lblDato_11D = New System.Windows.Forms.Label()
        Me.lblDato_12C = New System.Windows.Forms.Label()
        Me.lblDato_11C = New System.Windows.Forms.Label()
        Me.lblDato_12B = New System.Windows.Forms.Label()
        Me.lblDato_11B = New System.Windows.Forms.Label()
        Me.lblDato_12A = New System.Windows.Forms.Label()
        Me.lblDato_11A = New System.Windows.Forms.Label()
        Me.lblPend_12 = New System.Windows.Forms.Label()
        Me.lblPend_11 = New System.Windows.Forms.Label()
        Me.lblUso_11 = New System.Windows.Forms.Label()
        Me.lblDato_10D = New System.Windows.Forms.Label()
        Me.lblDato_09D = New System.Windows.Forms.Label()
        Me.lblDato_10C = New System.Windows.Forms.Label()
        Me.lblDato_09C = New System.Windows.Forms.Label()
        Me.lblDato_10B = New System.Windows.Forms.Label()
        Me.lblDato_09B = New System.Windows.Forms.Label()
        Me.lblDato_10A = New System.Windows.Forms.Label()
        Me.lblDato_09A = New System.Windows.Forms.Label()
        Me.lblPend_10 = New System.Windows.Forms.Label()
        Me.lblPend_09 = New System.Windows.Forms.Label()
        Me.lblUso_09 = New System.Windows.Forms.Label()
        Me.lblDato_08D = New System.Windows.Forms.Label()
        Me.lblDato_07D = New System.Windows.Forms.Label()
        Me.lblDato_08C = New System.Windows.Forms.Label()
        Me.lblDato_07C = New System.Windows.Forms.Label()
        Me.lblDato_08B = New System.Windows.Forms.Label()
        Me.lblDato_07B = New System.Windows.Forms.Label()
        Me.lblDato_08A = New System.Windows.Forms.Label()
        Me.lblDato_07A = New System.Windows.Forms.Label()
        Me.lblPend_08 = New System.Windows.Forms.Label()
        Me.lblPend_07 = New System.Windows.Forms.Label()
        Me.lblUso_07 = New System.Windows.Forms.Label()
        Me.lblDato_06D = New System.Windows.Forms.Label()
        Me.lblDato_05D = New System.Windows.Forms.Label()
        Me.lblDato_06C = New System.Windows.Forms.Label()
        Me.lblDato_05C = New System.Windows.Forms.Label()
        Me.lblDato_06B = New System.Windows.Forms.Label()
        Me.lblDato_05B = New System.Windows.Forms.Label()
        Me.lblDato_06A = New System.Windows.Forms.Label()
        Me.lblDato_05A = New System.Windows.Forms.Label()
        Me.lblPend_06 = New System.Windows.Forms.Label()
        Me.lblPend_05 = New System.Windows.Forms.Label()
        Me.lblUso_05 = New System.Windows.Forms.Label()
        Me.lblDato_04D = New System.Windows.Forms.Label()
        Me.lblDato_03D = New System.Windows.Forms.Label()
        Me.lblDato_04C = New System.Windows.Forms.Label()
        Me.lblDato_03C = New System.Windows.Forms.Label()
        Me.lblDato_04B = New System.Windows.Forms.Label()
        Me.lblDato_03B = New System.Windows.Forms.Label()
        Me.lblDato_04A = New System.Windows.Forms.Label()
        Me.lblDato_03A = New System.Windows.Forms.Label()
        Me.lblPend_04 = New System.Windows.Forms.Label()
        Me.lblPend_03 = New System.Windows.Forms.Label()
        Me.lblUso_03 = New System.Windows.Forms.Label()
        Me.lblDato_02D = New System.Windows.Forms.Label()
        Me.lblDato_01D = New System.Windows.Forms.Label()
        Me.lblDato_02C = New System.Windows.Forms.Label()
        Me.lblDato_01C = New System.Windows.Forms.Label()
        Me.lblDato_02B = New System.Windows.Forms.Label()
        Me.lblDato_01B = New System.Windows.Forms.Label()
        Me.lblDato_02A = New System.Windows.Forms.Label()
        Me.lblDato_01A = New System.Windows.Forms.Label()
        Me.lblPend_02 = New System.Windows.Forms.Label()
        Me.lblPend_01 = New System.Windows.Forms.Label()
        Me.lblUso_01 = New System.Windows.Forms.Label()
        Me.picAceptar.SuspendLayout()
        Me.panFondo.SuspendLayout()
        Me.panTitulos.SuspendLayout()
        Me.panTabla.SuspendLayout()
        Me.SuspendLayout()
        '
        'picAceptar
        '
        Me.picAceptar.BackColor = System.Drawing.Color.Transparent
        Me.picAceptar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picAceptar.Controls.Add(Me.bbb)
        Me.picAceptar.Controls.Add(Me.BAceptar_0)
        Me.picAceptar.Controls.Add(Me.BAceptar_1)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.picAceptar, "picAceptar")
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
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.ForeColor = System.Drawing.Color.Brown
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'lblRotulo_1
        '
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'lblNota_1
        '
        Me.lblNota_1.BackColor = System.Drawing.Color.Transparent
        Me.lblNota_1.ForeColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.lblNota_1, "lblNota_1")
        Me.lblNota_1.Name = "lblNota_1"
        '
        'panFondo
        '
        Me.panFondo.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.panFondo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panFondo.Controls.Add(Me.panTitulos)
        Me.panFondo.Controls.Add(Me.VScrollBar1)
        Me.panFondo.Controls.Add(Me.panTabla)
        resources.ApplyResources(Me.panFondo, "panFondo")
        Me.panFondo.Name = "panFondo"
        '
        'panTitulos
        '
        Me.panTitulos.Controls.Add(Me.lblTitu_33)
        Me.panTitulos.Controls.Add(Me.lblTitu_34)
        Me.panTitulos.Controls.Add(Me.lblTitu_32)
        Me.panTitulos.Controls.Add(Me.lblTitu_31)
        Me.panTitulos.Controls.Add(Me.lblTitu_3)
        Me.panTitulos.Controls.Add(Me.lblTitu_2)
        Me.panTitulos.Controls.Add(Me.lblTitu_1)
        resources.ApplyResources(Me.panTitulos, "panTitulos")
        Me.panTitulos.Name = "panTitulos"
        '
        'lblTitu_33
        '
        Me.lblTitu_33.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.lblTitu_33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTitu_33, "lblTitu_33")
        Me.lblTitu_33.Name = "lblTitu_33"
        '
        'lblTitu_34
        '
        Me.lblTitu_34.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.lblTitu_34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTitu_34, "lblTitu_34")
        Me.lblTitu_34.Name = "lblTitu_34"
        '
        'lblTitu_32
        '
        Me.lblTitu_32.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.lblTitu_32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTitu_32, "lblTitu_32")
        Me.lblTitu_32.Name = "lblTitu_32"
        '
        'lblTitu_31
        '
        Me.lblTitu_31.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.lblTitu_31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTitu_31, "lblTitu_31")
        Me.lblTitu_31.Name = "lblTitu_31"
        '
        'lblTitu_3
        '
        Me.lblTitu_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.lblTitu_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTitu_3, "lblTitu_3")
        Me.lblTitu_3.Name = "lblTitu_3"
        '
        'lblTitu_2
        '
        Me.lblTitu_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.lblTitu_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTitu_2, "lblTitu_2")
        Me.lblTitu_2.Name = "lblTitu_2"
        '
        'lblTitu_1
        '
        Me.lblTitu_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.lblTitu_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTitu_1, "lblTitu_1")
        Me.lblTitu_1.Name = "lblTitu_1"
        '
        'VScrollBar1
        '
        resources.ApplyResources(Me.VScrollBar1, "VScrollBar1")
        Me.VScrollBar1.Name = "VScrollBar1"
        '
        'panTabla
        '
        Me.panTabla.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.panTabla.Controls.Add(Me.panResalte)
        Me.panTabla.Controls.Add(Me.lblDato_24A)
        Me.panTabla.Controls.Add(Me.lblPend_24)
        Me.panTabla.Controls.Add(Me.lblDato_23A)
        Me.panTabla.Controls.Add(Me.lblPend_23)
        Me.panTabla.Controls.Add(Me.lblUso_23)
        Me.panTabla.Controls.Add(Me.lblDato_22A)
        Me.panTabla.Controls.Add(Me.lblPend_22)
        Me.panTabla.Controls.Add(Me.lblDato_21A)
        Me.panTabla.Controls.Add(Me.lblPend_21)
        Me.panTabla.Controls.Add(Me.lblUso_21)
        Me.panTabla.Controls.Add(Me.lblDato_20D)
        Me.panTabla.Controls.Add(Me.lblDato_20C)
        Me.panTabla.Controls.Add(Me.lblDato_20B)
        Me.panTabla.Controls.Add(Me.lblDato_20A)
        Me.panTabla.Controls.Add(Me.lblPend_20)
        Me.panTabla.Controls.Add(Me.lblUso_20)
        Me.panTabla.Controls.Add(Me.lblDato_19D)
        Me.panTabla.Controls.Add(Me.lblDato_19C)
        Me.panTabla.Controls.Add(Me.lblDato_19B)
        Me.panTabla.Controls.Add(Me.lblDato_19A)
        Me.panTabla.Controls.Add(Me.lblPend_19)
        Me.panTabla.Controls.Add(Me.lblUso_19)
        Me.panTabla.Controls.Add(Me.lblDato_18D)
        Me.panTabla.Controls.Add(Me.lblDato_18C)
        Me.panTabla.Controls.Add(Me.lblDato_18B)
        Me.panTabla.Controls.Add(Me.lblDato_18A)
        Me.panTabla.Controls.Add(Me.lblPend_18)
        Me.panTabla.Controls.Add(Me.lblUso_18)
        Me.panTabla.Controls.Add(Me.lblDato_17D)
        Me.panTabla.Controls.Add(Me.lblDato_17C)
        Me.panTabla.Controls.Add(Me.lblDato_17B)
        Me.panTabla.Controls.Add(Me.lblDato_17A)
        Me.panTabla.Controls.Add(Me.lblPend_17)
        Me.panTabla.Controls.Add(Me.lblUso_17)
        Me.panTabla.Controls.Add(Me.lblDato_16D)
        Me.panTabla.Controls.Add(Me.lblDato_15D)
        Me.panTabla.Controls.Add(Me.lblDato_16C)
        Me.panTabla.Controls.Add(Me.lblDato_15C)
        Me.panTabla.Controls.Add(Me.lblDato_16B)
        Me.panTabla.Controls.Add(Me.lblDato_15B)
        Me.panTabla.Controls.Add(Me.lblDato_16A)
        Me.panTabla.Controls.Add(Me.lblDato_15A)
        Me.panTabla.Controls.Add(Me.lblPend_16)
        Me.panTabla.Controls.Add(Me.lblPend_15)
        Me.panTabla.Controls.Add(Me.lblUso_15)
        Me.panTabla.Controls.Add(Me.lblDato_14D)
        Me.panTabla.Controls.Add(Me.lblDato_13D)
        Me.panTabla.Controls.Add(Me.lblDato_14C)
        Me.panTabla.Controls.Add(Me.lblDato_13C)
        Me.panTabla.Controls.Add(Me.lblDato_14B)
        Me.panTabla.Controls.Add(Me.lblDato_13B)
        Me.panTabla.Controls.Add(Me.lblDato_14A)
        Me.panTabla.Controls.Add(Me.lblDato_13A)
        Me.panTabla.Controls.Add(Me.lblPend_14)
        Me.panTabla.Controls.Add(Me.lblPend_13)
        Me.panTabla.Controls.Add(Me.lblUso_13)
        Me.panTabla.Controls.Add(Me.lblDato_12D)
        Me.panTabla.Controls.Add(Me.lblDato_11D)
        Me.panTabla.Controls.Add(Me.lblDato_12C)
        Me.panTabla.Controls.Add(Me.lblDato_11C)
        Me.panTabla.Controls.Add(Me.lblDato_12B)
        Me.panTabla.Controls.Add(Me.lblDato_11B)
        Me.panTabla.Controls.Add(Me.lblDato_12A)
        Me.panTabla.Controls.Add(Me.lblDato_11A)
        Me.panTabla.Controls.Add(Me.lblPend_12)
        Me.panTabla.Controls.Add(Me.lblPend_11)
        Me.panTabla.Controls.Add(Me.lblUso_11)
        Me.panTabla.Controls.Add(Me.lblDato_10D)
        Me.panTabla.Controls.Add(Me.lblDato_09D)
        Me.panTabla.Controls.Add(Me.lblDato_10C)
        Me.panTabla.Controls.Add(Me.lblDato_09C)
        Me.panTabla.Controls.Add(Me.lblDato_10B)
        Me.panTabla.Controls.Add(Me.lblDato_09B)
        Me.panTabla.Controls.Add(Me.lblDato_10A)
        Me.panTabla.Controls.Add(Me.lblDato_09A)
        Me.panTabla.Controls.Add(Me.lblPend_10)
        Me.panTabla.Controls.Add(Me.lblPend_09)
        Me.panTabla.Controls.Add(Me.lblUso_09)
        Me.panTabla.Controls.Add(Me.lblDato_08D)
        Me.panTabla.Controls.Add(Me.lblDato_07D)
        Me.panTabla.Controls.Add(Me.lblDato_08C)
        Me.panTabla.Controls.Add(Me.lblDato_07C)
        Me.panTabla.Controls.Add(Me.lblDato_08B)
        Me.panTabla.Controls.Add(Me.lblDato_07B)
        Me.panTabla.Controls.Add(Me.lblDato_08A)
        Me.panTabla.Controls.Add(Me.lblDato_07A)
        Me.panTabla.Controls.Add(Me.lblPend_08)
        Me.panTabla.Controls.Add(Me.lblPend_07)
        Me.panTabla.Controls.Add(Me.lblUso_07)
        Me.panTabla.Controls.Add(Me.lblDato_06D)
        Me.panTabla.Controls.Add(Me.lblDato_05D)
        Me.panTabla.Controls.Add(Me.lblDato_06C)
        Me.panTabla.Controls.Add(Me.lblDato_05C)
        Me.panTabla.Controls.Add(Me.lblDato_06B)
        Me.panTabla.Controls.Add(Me.lblDato_05B)
        Me.panTabla.Controls.Add(Me.lblDato_06A)
        Me.panTabla.Controls.Add(Me.lblDato_05A)
        Me.panTabla.Controls.Add(Me.lblPend_06)
        Me.panTabla.Controls.Add(Me.lblPend_05)
        Me.panTabla.Controls.Add(Me.lblUso_05)
        Me.panTabla.Controls.Add(Me.lblDato_04D)
        Me.panTabla.Controls.Add(Me.lblDato_03D)
        Me.panTabla.Controls.Add(Me.lblDato_04C)
        Me.panTabla.Controls.Add(Me.lblDato_03C)
        Me.panTabla.Controls.Add(Me.lblDato_04B)
        Me.panTabla.Controls.Add(Me.lblDato_03B)
        Me.panTabla.Controls.Add(Me.lblDato_04A)
        Me.panTabla.Controls.Add(Me.lblDato_03A)
        Me.panTabla.Controls.Add(Me.lblPend_04)
        Me.panTabla.Controls.Add(Me.lblPend_03)
        Me.panTabla.Controls.Add(Me.lblUso_03)
        Me.panTabla.Controls.Add(Me.lblDato_02D)
        Me.panTabla.Controls.Add(Me.lblDato_01D)
        Me.panTabla.Controls.Add(Me.lblDato_02C)
        Me.panTabla.Controls.Add(Me.lblDato_01C)
        Me.panTabla.Controls.Add(Me.lblDato_02B)
        Me.panTabla.Controls.Add(Me.lblDato_01B)
        Me.panTabla.Controls.Add(Me.lblDato_02A)
        Me.panTabla.Controls.Add(Me.lblDato_01A)
        Me.panTabla.Controls.Add(Me.lblPend_02)
        Me.panTabla.Controls.Add(Me.lblPend_01)
        Me.panTabla.Controls.Add(Me.lblUso_01)
        resources.ApplyResources(Me.panTabla, "panTabla")
        Me.panTabla.Name = "panTabla"
        '
        'panResalte
        '
        Me.panResalte.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panResalte.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.panResalte, "panResalte")
        Me.panResalte.ForeColor = System.Drawing.Color.Brown
        Me.panResalte.Name = "panResalte"
        '
        'lblDato_24A
        '
        Me.lblDato_24A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_24A, "lblDato_24A")
        Me.lblDato_24A.Name = "lblDato_24A"
        '
        'lblPend_24
        '
        Me.lblPend_24.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_24, "lblPend_24")
        Me.lblPend_24.Name = "lblPend_24"
        '
        'lblDato_23A
        '
        Me.lblDato_23A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_23A, "lblDato_23A")
        Me.lblDato_23A.Name = "lblDato_23A"
        '
        'lblPend_23
        '
        Me.lblPend_23.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_23, "lblPend_23")
        Me.lblPend_23.Name = "lblPend_23"
        '
        'lblUso_23
        '
        Me.lblUso_23.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_23, "lblUso_23")
        Me.lblUso_23.Name = "lblUso_23"
        '
        'lblDato_22A
        '
        Me.lblDato_22A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_22A, "lblDato_22A")
        Me.lblDato_22A.Name = "lblDato_22A"
        '
        'lblPend_22
        '
        Me.lblPend_22.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_22, "lblPend_22")
        Me.lblPend_22.Name = "lblPend_22"
        '
        'lblDato_21A
        '
        Me.lblDato_21A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_21A, "lblDato_21A")
        Me.lblDato_21A.Name = "lblDato_21A"
        '
        'lblPend_21
        '
        Me.lblPend_21.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_21, "lblPend_21")
        Me.lblPend_21.Name = "lblPend_21"
        '
        'lblUso_21
        '
        Me.lblUso_21.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_21, "lblUso_21")
        Me.lblUso_21.Name = "lblUso_21"
        '
        'lblDato_20D
        '
        Me.lblDato_20D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_20D, "lblDato_20D")
        Me.lblDato_20D.Name = "lblDato_20D"
        '
        'lblDato_20C
        '
        Me.lblDato_20C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_20C, "lblDato_20C")
        Me.lblDato_20C.Name = "lblDato_20C"
        '
        'lblDato_20B
        '
        Me.lblDato_20B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_20B, "lblDato_20B")
        Me.lblDato_20B.Name = "lblDato_20B"
        '
        'lblDato_20A
        '
        Me.lblDato_20A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_20A, "lblDato_20A")
        Me.lblDato_20A.Name = "lblDato_20A"
        '
        'lblPend_20
        '
        Me.lblPend_20.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_20, "lblPend_20")
        Me.lblPend_20.Name = "lblPend_20"
        '
        'lblUso_20
        '
        Me.lblUso_20.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_20, "lblUso_20")
        Me.lblUso_20.Name = "lblUso_20"
        '
        'lblDato_19D
        '
        Me.lblDato_19D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_19D, "lblDato_19D")
        Me.lblDato_19D.Name = "lblDato_19D"
        '
        'lblDato_19C
        '
        Me.lblDato_19C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_19C, "lblDato_19C")
        Me.lblDato_19C.Name = "lblDato_19C"
        '
        'lblDato_19B
        '
        Me.lblDato_19B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_19B, "lblDato_19B")
        Me.lblDato_19B.Name = "lblDato_19B"
        '
        'lblDato_19A
        '
        Me.lblDato_19A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_19A, "lblDato_19A")
        Me.lblDato_19A.Name = "lblDato_19A"
        '
        'lblPend_19
        '
        Me.lblPend_19.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_19, "lblPend_19")
        Me.lblPend_19.Name = "lblPend_19"
        '
        'lblUso_19
        '
        Me.lblUso_19.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_19, "lblUso_19")
        Me.lblUso_19.Name = "lblUso_19"
        '
        'lblDato_18D
        '
        Me.lblDato_18D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_18D, "lblDato_18D")
        Me.lblDato_18D.Name = "lblDato_18D"
        '
        'lblDato_18C
        '
        Me.lblDato_18C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_18C, "lblDato_18C")
        Me.lblDato_18C.Name = "lblDato_18C"
        '
        'lblDato_18B
        '
        Me.lblDato_18B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_18B, "lblDato_18B")
        Me.lblDato_18B.Name = "lblDato_18B"
        '
        'lblDato_18A
        '
        Me.lblDato_18A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_18A, "lblDato_18A")
        Me.lblDato_18A.Name = "lblDato_18A"
        '
        'lblPend_18
        '
        Me.lblPend_18.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_18, "lblPend_18")
        Me.lblPend_18.Name = "lblPend_18"
        '
        'lblUso_18
        '
        Me.lblUso_18.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_18, "lblUso_18")
        Me.lblUso_18.Name = "lblUso_18"
        '
        'lblDato_17D
        '
        Me.lblDato_17D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_17D, "lblDato_17D")
        Me.lblDato_17D.Name = "lblDato_17D"
        '
        'lblDato_17C
        '
        Me.lblDato_17C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_17C, "lblDato_17C")
        Me.lblDato_17C.Name = "lblDato_17C"
        '
        'lblDato_17B
        '
        Me.lblDato_17B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_17B, "lblDato_17B")
        Me.lblDato_17B.Name = "lblDato_17B"
        '
        'lblDato_17A
        '
        Me.lblDato_17A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_17A, "lblDato_17A")
        Me.lblDato_17A.Name = "lblDato_17A"
        '
        'lblPend_17
        '
        Me.lblPend_17.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_17, "lblPend_17")
        Me.lblPend_17.Name = "lblPend_17"
        '
        'lblUso_17
        '
        Me.lblUso_17.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_17, "lblUso_17")
        Me.lblUso_17.Name = "lblUso_17"
        '
        'lblDato_16D
        '
        Me.lblDato_16D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_16D, "lblDato_16D")
        Me.lblDato_16D.Name = "lblDato_16D"
        '
        'lblDato_15D
        '
        Me.lblDato_15D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_15D, "lblDato_15D")
        Me.lblDato_15D.Name = "lblDato_15D"
        '
        'lblDato_16C
        '
        Me.lblDato_16C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_16C, "lblDato_16C")
        Me.lblDato_16C.Name = "lblDato_16C"
        '
        'lblDato_15C
        '
        Me.lblDato_15C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_15C, "lblDato_15C")
        Me.lblDato_15C.Name = "lblDato_15C"
        '
        'lblDato_16B
        '
        Me.lblDato_16B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_16B, "lblDato_16B")
        Me.lblDato_16B.Name = "lblDato_16B"
        '
        'lblDato_15B
        '
        Me.lblDato_15B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_15B, "lblDato_15B")
        Me.lblDato_15B.Name = "lblDato_15B"
        '
        'lblDato_16A
        '
        Me.lblDato_16A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_16A, "lblDato_16A")
        Me.lblDato_16A.Name = "lblDato_16A"
        '
        'lblDato_15A
        '
        Me.lblDato_15A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_15A, "lblDato_15A")
        Me.lblDato_15A.Name = "lblDato_15A"
        '
        'lblPend_16
        '
        Me.lblPend_16.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_16, "lblPend_16")
        Me.lblPend_16.Name = "lblPend_16"
        '
        'lblPend_15
        '
        Me.lblPend_15.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_15, "lblPend_15")
        Me.lblPend_15.Name = "lblPend_15"
        '
        'lblUso_15
        '
        Me.lblUso_15.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_15, "lblUso_15")
        Me.lblUso_15.Name = "lblUso_15"
        '
        'lblDato_14D
        '
        Me.lblDato_14D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_14D, "lblDato_14D")
        Me.lblDato_14D.Name = "lblDato_14D"
        '
        'lblDato_13D
        '
        Me.lblDato_13D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_13D, "lblDato_13D")
        Me.lblDato_13D.Name = "lblDato_13D"
        '
        'lblDato_14C
        '
        Me.lblDato_14C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_14C, "lblDato_14C")
        Me.lblDato_14C.Name = "lblDato_14C"
        '
        'lblDato_13C
        '
        Me.lblDato_13C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_13C, "lblDato_13C")
        Me.lblDato_13C.Name = "lblDato_13C"
        '
        'lblDato_14B
        '
        Me.lblDato_14B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_14B, "lblDato_14B")
        Me.lblDato_14B.Name = "lblDato_14B"
        '
        'lblDato_13B
        '
        Me.lblDato_13B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_13B, "lblDato_13B")
        Me.lblDato_13B.Name = "lblDato_13B"
        '
        'lblDato_14A
        '
        Me.lblDato_14A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_14A, "lblDato_14A")
        Me.lblDato_14A.Name = "lblDato_14A"
        '
        'lblDato_13A
        '
        Me.lblDato_13A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_13A, "lblDato_13A")
        Me.lblDato_13A.Name = "lblDato_13A"
        '
        'lblPend_14
        '
        Me.lblPend_14.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_14, "lblPend_14")
        Me.lblPend_14.Name = "lblPend_14"
        '
        'lblPend_13
        '
        Me.lblPend_13.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_13, "lblPend_13")
        Me.lblPend_13.Name = "lblPend_13"
        '
        'lblUso_13
        '
        Me.lblUso_13.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_13, "lblUso_13")
        Me.lblUso_13.Name = "lblUso_13"
        '
        'lblDato_12D
        '
        Me.lblDato_12D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_12D, "lblDato_12D")
        Me.lblDato_12D.Name = "lblDato_12D"
        '
        'lblDato_11D
        '
        Me.lblDato_11D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_11D, "lblDato_11D")
        Me.lblDato_11D.Name = "lblDato_11D"
        '
        'lblDato_12C
        '
        Me.lblDato_12C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_12C, "lblDato_12C")
        Me.lblDato_12C.Name = "lblDato_12C"
        '
        'lblDato_11C
        '
        Me.lblDato_11C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_11C, "lblDato_11C")
        Me.lblDato_11C.Name = "lblDato_11C"
        '
        'lblDato_12B
        '
        Me.lblDato_12B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_12B, "lblDato_12B")
        Me.lblDato_12B.Name = "lblDato_12B"
        '
        'lblDato_11B
        '
        Me.lblDato_11B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_11B, "lblDato_11B")
        Me.lblDato_11B.Name = "lblDato_11B"
        '
        'lblDato_12A
        '
        Me.lblDato_12A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_12A, "lblDato_12A")
        Me.lblDato_12A.Name = "lblDato_12A"
        '
        'lblDato_11A
        '
        Me.lblDato_11A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_11A, "lblDato_11A")
        Me.lblDato_11A.Name = "lblDato_11A"
        '
        'lblPend_12
        '
        Me.lblPend_12.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_12, "lblPend_12")
        Me.lblPend_12.Name = "lblPend_12"
        '
        'lblPend_11
        '
        Me.lblPend_11.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_11, "lblPend_11")
        Me.lblPend_11.Name = "lblPend_11"
        '
        'lblUso_11
        '
        Me.lblUso_11.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_11, "lblUso_11")
        Me.lblUso_11.Name = "lblUso_11"
        '
        'lblDato_10D
        '
        Me.lblDato_10D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_10D, "lblDato_10D")
        Me.lblDato_10D.Name = "lblDato_10D"
        '
        'lblDato_09D
        '
        Me.lblDato_09D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_09D, "lblDato_09D")
        Me.lblDato_09D.Name = "lblDato_09D"
        '
        'lblDato_10C
        '
        Me.lblDato_10C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_10C, "lblDato_10C")
        Me.lblDato_10C.Name = "lblDato_10C"
        '
        'lblDato_09C
        '
        Me.lblDato_09C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_09C, "lblDato_09C")
        Me.lblDato_09C.Name = "lblDato_09C"
        '
        'lblDato_10B
        '
        Me.lblDato_10B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_10B, "lblDato_10B")
        Me.lblDato_10B.Name = "lblDato_10B"
        '
        'lblDato_09B
        '
        Me.lblDato_09B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_09B, "lblDato_09B")
        Me.lblDato_09B.Name = "lblDato_09B"
        '
        'lblDato_10A
        '
        Me.lblDato_10A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_10A, "lblDato_10A")
        Me.lblDato_10A.Name = "lblDato_10A"
        '
        'lblDato_09A
        '
        Me.lblDato_09A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_09A, "lblDato_09A")
        Me.lblDato_09A.Name = "lblDato_09A"
        '
        'lblPend_10
        '
        Me.lblPend_10.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_10, "lblPend_10")
        Me.lblPend_10.Name = "lblPend_10"
        '
        'lblPend_09
        '
        Me.lblPend_09.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_09, "lblPend_09")
        Me.lblPend_09.Name = "lblPend_09"
        '
        'lblUso_09
        '
        Me.lblUso_09.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_09, "lblUso_09")
        Me.lblUso_09.Name = "lblUso_09"
        '
        'lblDato_08D
        '
        Me.lblDato_08D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_08D, "lblDato_08D")
        Me.lblDato_08D.Name = "lblDato_08D"
        '
        'lblDato_07D
        '
        Me.lblDato_07D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_07D, "lblDato_07D")
        Me.lblDato_07D.Name = "lblDato_07D"
        '
        'lblDato_08C
        '
        Me.lblDato_08C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_08C, "lblDato_08C")
        Me.lblDato_08C.Name = "lblDato_08C"
        '
        'lblDato_07C
        '
        Me.lblDato_07C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_07C, "lblDato_07C")
        Me.lblDato_07C.Name = "lblDato_07C"
        '
        'lblDato_08B
        '
        Me.lblDato_08B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_08B, "lblDato_08B")
        Me.lblDato_08B.Name = "lblDato_08B"
        '
        'lblDato_07B
        '
        Me.lblDato_07B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_07B, "lblDato_07B")
        Me.lblDato_07B.Name = "lblDato_07B"
        '
        'lblDato_08A
        '
        Me.lblDato_08A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_08A, "lblDato_08A")
        Me.lblDato_08A.Name = "lblDato_08A"
        '
        'lblDato_07A
        '
        Me.lblDato_07A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_07A, "lblDato_07A")
        Me.lblDato_07A.Name = "lblDato_07A"
        '
        'lblPend_08
        '
        Me.lblPend_08.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_08, "lblPend_08")
        Me.lblPend_08.Name = "lblPend_08"
        '
        'lblPend_07
        '
        Me.lblPend_07.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_07, "lblPend_07")
        Me.lblPend_07.Name = "lblPend_07"
        '
        'lblUso_07
        '
        Me.lblUso_07.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_07, "lblUso_07")
        Me.lblUso_07.Name = "lblUso_07"
        '
        'lblDato_06D
        '
        Me.lblDato_06D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_06D, "lblDato_06D")
        Me.lblDato_06D.Name = "lblDato_06D"
        '
        'lblDato_05D
        '
        Me.lblDato_05D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_05D, "lblDato_05D")
        Me.lblDato_05D.Name = "lblDato_05D"
        '
        'lblDato_06C
        '
        Me.lblDato_06C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_06C, "lblDato_06C")
        Me.lblDato_06C.Name = "lblDato_06C"
        '
        'lblDato_05C
        '
        Me.lblDato_05C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_05C, "lblDato_05C")
        Me.lblDato_05C.Name = "lblDato_05C"
        '
        'lblDato_06B
        '
        Me.lblDato_06B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_06B, "lblDato_06B")
        Me.lblDato_06B.Name = "lblDato_06B"
        '
        'lblDato_05B
        '
        Me.lblDato_05B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_05B, "lblDato_05B")
        Me.lblDato_05B.Name = "lblDato_05B"
        '
        'lblDato_06A
        '
        Me.lblDato_06A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_06A, "lblDato_06A")
        Me.lblDato_06A.Name = "lblDato_06A"
        '
        'lblDato_05A
        '
        Me.lblDato_05A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_05A, "lblDato_05A")
        Me.lblDato_05A.Name = "lblDato_05A"
        '
        'lblPend_06
        '
        Me.lblPend_06.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_06, "lblPend_06")
        Me.lblPend_06.Name = "lblPend_06"
        '
        'lblPend_05
        '
        Me.lblPend_05.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_05, "lblPend_05")
        Me.lblPend_05.Name = "lblPend_05"
        '
        'lblUso_05
        '
        Me.lblUso_05.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_05, "lblUso_05")
        Me.lblUso_05.Name = "lblUso_05"
        '
        'lblDato_04D
        '
        Me.lblDato_04D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_04D, "lblDato_04D")
        Me.lblDato_04D.Name = "lblDato_04D"
        '
        'lblDato_03D
        '
        Me.lblDato_03D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_03D, "lblDato_03D")
        Me.lblDato_03D.Name = "lblDato_03D"
        '
        'lblDato_04C
        '
        Me.lblDato_04C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_04C, "lblDato_04C")
        Me.lblDato_04C.Name = "lblDato_04C"
        '
        'lblDato_03C
        '
        Me.lblDato_03C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_03C, "lblDato_03C")
        Me.lblDato_03C.Name = "lblDato_03C"
        '
        'lblDato_04B
        '
        Me.lblDato_04B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_04B, "lblDato_04B")
        Me.lblDato_04B.Name = "lblDato_04B"
        '
        'lblDato_03B
        '
        Me.lblDato_03B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_03B, "lblDato_03B")
        Me.lblDato_03B.Name = "lblDato_03B"
        '
        'lblDato_04A
        '
        Me.lblDato_04A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_04A, "lblDato_04A")
        Me.lblDato_04A.Name = "lblDato_04A"
        '
        'lblDato_03A
        '
        Me.lblDato_03A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_03A, "lblDato_03A")
        Me.lblDato_03A.Name = "lblDato_03A"
        '
        'lblPend_04
        '
        Me.lblPend_04.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_04, "lblPend_04")
        Me.lblPend_04.Name = "lblPend_04"
        '
        'lblPend_03
        '
        Me.lblPend_03.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_03, "lblPend_03")
        Me.lblPend_03.Name = "lblPend_03"
        '
        'lblUso_03
        '
        Me.lblUso_03.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_03, "lblUso_03")
        Me.lblUso_03.Name = "lblUso_03"
        '
        'lblDato_02D
        '
        Me.lblDato_02D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_02D, "lblDato_02D")
        Me.lblDato_02D.Name = "lblDato_02D"
        '
        'lblDato_01D
        '
        Me.lblDato_01D.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_01D, "lblDato_01D")
        Me.lblDato_01D.Name = "lblDato_01D"
        '
        'lblDato_02C
        '
        Me.lblDato_02C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_02C, "lblDato_02C")
        Me.lblDato_02C.Name = "lblDato_02C"
        '
        'lblDato_01C
        '
        Me.lblDato_01C.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_01C, "lblDato_01C")
        Me.lblDato_01C.Name = "lblDato_01C"
        '
        'lblDato_02B
        '
        Me.lblDato_02B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_02B, "lblDato_02B")
        Me.lblDato_02B.Name = "lblDato_02B"
        '
        'lblDato_01B
        '
        Me.lblDato_01B.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_01B, "lblDato_01B")
        Me.lblDato_01B.Name = "lblDato_01B"
        '
        'lblDato_02A
        '
        Me.lblDato_02A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_02A, "lblDato_02A")
        Me.lblDato_02A.Name = "lblDato_02A"
        '
        'lblDato_01A
        '
        Me.lblDato_01A.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDato_01A, "lblDato_01A")
        Me.lblDato_01A.Name = "lblDato_01A"
        '
        'lblPend_02
        '
        Me.lblPend_02.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_02, "lblPend_02")
        Me.lblPend_02.Name = "lblPend_02"
        '
        'lblPend_01
        '
        Me.lblPend_01.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPend_01, "lblPend_01")
        Me.lblPend_01.Name = "lblPend_01"
        '
        'lblUso_01
        '
        Me.lblUso_01.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUso_01, "lblUso_01")
        Me.lblUso_01.Name = "lblUso_01"
        '
        'frmNumCurva
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.panFondo)
        Me.Controls.Add(Me.lblNota_1)
        Me.Controls.Add(Me.txtDatos_1)
        Me.Controls.Add(Me.lblRotulo_1)
        Me.Controls.Add(Me.picAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNumCurva"
        Me.ShowInTaskbar = False
        Me.picAceptar.ResumeLayout(False)
        Me.panFondo.ResumeLayout(False)
        Me.panTitulos.ResumeLayout(False)
        Me.panTabla.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
