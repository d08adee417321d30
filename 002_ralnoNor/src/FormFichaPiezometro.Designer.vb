<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFichaPiezometro
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFichaPiezometro))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.LabelTipificacion = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.txtDatos_25 = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.txtDatos_26 = New System.Windows.Forms.TextBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label30 = New System.Windows.Forms.Label
        Me.optDatos_17 = New System.Windows.Forms.RadioButton
        Me.optDatos_16 = New System.Windows.Forms.RadioButton
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtDatos_23 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtDatos_21 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtDatos_24 = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtDatos_22 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtDatos_19 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtDatos_20 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtDatos_18 = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label24 = New System.Windows.Forms.Label
        Me.optDatos_13 = New System.Windows.Forms.RadioButton
        Me.optDatos_12 = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.optDatos_15 = New System.Windows.Forms.RadioButton
        Me.optDatos_14 = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtDatos_16 = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtDatos_17 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtDatos_15 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtDatos_14 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtDatos_4 = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.optDatos_11 = New System.Windows.Forms.RadioButton
        Me.optDatos_10 = New System.Windows.Forms.RadioButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.optDatos_9 = New System.Windows.Forms.RadioButton
        Me.optDatos_8 = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label13 = New System.Windows.Forms.Label
        Me.optDatos_7 = New System.Windows.Forms.RadioButton
        Me.optDatos_6 = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.optDatos_5 = New System.Windows.Forms.RadioButton
        Me.optDatos_4 = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.optDatos_3 = New System.Windows.Forms.RadioButton
        Me.optDatos_2 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtDatos_13 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtDatos_12 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtDatos_11 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtDatos_10 = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.optDatos_1 = New System.Windows.Forms.RadioButton
        Me.optDatos_0 = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDatos_9 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtDatos_8 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDatos_7 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDatos_6 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDatos_5 = New System.Windows.Forms.TextBox
        Me.lblDato_3 = New System.Windows.Forms.Label
        Me.txtDatos_3 = New System.Windows.Forms.TextBox
        Me.txtDatos_2 = New System.Windows.Forms.TextBox
        Me.txtDatos_1 = New System.Windows.Forms.TextBox
        Me.lblDato_0 = New System.Windows.Forms.Label
        Me.txtDatos_0 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.LabelTipificacion)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.txtDatos_25)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.txtDatos_26)
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtDatos_4)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.lblDato_3)
        Me.GroupBox1.Controls.Add(Me.txtDatos_3)
        Me.GroupBox1.Controls.Add(Me.txtDatos_2)
        Me.GroupBox1.Controls.Add(Me.txtDatos_1)
        Me.GroupBox1.Controls.Add(Me.lblDato_0)
        Me.GroupBox1.Controls.Add(Me.txtDatos_0)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(724, 526)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Punto de agua subterránea"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"No definido", "Control", "Principal"})
        Me.ComboBox1.Location = New System.Drawing.Point(394, 49)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(195, 21)
        Me.ComboBox1.TabIndex = 34
        '
        'LabelTipificacion
        '
        Me.LabelTipificacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTipificacion.Location = New System.Drawing.Point(300, 47)
        Me.LabelTipificacion.Name = "LabelTipificacion"
        Me.LabelTipificacion.Size = New System.Drawing.Size(90, 23)
        Me.LabelTipificacion.TabIndex = 33
        Me.LabelTipificacion.Text = "TIPIFICACIÓN"
        Me.LabelTipificacion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(7, 491)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(75, 24)
        Me.Label45.TabIndex = 31
        Me.Label45.Text = "PROYECTO"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_25
        '
        Me.txtDatos_25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_25.Enabled = False
        Me.txtDatos_25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_25.Location = New System.Drawing.Point(92, 493)
        Me.txtDatos_25.Name = "txtDatos_25"
        Me.txtDatos_25.Size = New System.Drawing.Size(452, 20)
        Me.txtDatos_25.TabIndex = 32
        '
        'Label36
        '
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(565, 491)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(82, 24)
        Me.Label36.TabIndex = 28
        Me.Label36.Text = "FECHA ACT."
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_26
        '
        Me.txtDatos_26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_26.Enabled = False
        Me.txtDatos_26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_26.Location = New System.Drawing.Point(653, 493)
        Me.txtDatos_26.Name = "txtDatos_26"
        Me.txtDatos_26.Size = New System.Drawing.Size(62, 20)
        Me.txtDatos_26.TabIndex = 29
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Panel8)
        Me.GroupBox7.Controls.Add(Me.Label33)
        Me.GroupBox7.Controls.Add(Me.Label34)
        Me.GroupBox7.Controls.Add(Me.txtDatos_23)
        Me.GroupBox7.Controls.Add(Me.Label31)
        Me.GroupBox7.Controls.Add(Me.Label32)
        Me.GroupBox7.Controls.Add(Me.txtDatos_21)
        Me.GroupBox7.Controls.Add(Me.Label27)
        Me.GroupBox7.Controls.Add(Me.Label28)
        Me.GroupBox7.Controls.Add(Me.txtDatos_24)
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.Label25)
        Me.GroupBox7.Controls.Add(Me.txtDatos_22)
        Me.GroupBox7.Controls.Add(Me.Label22)
        Me.GroupBox7.Controls.Add(Me.txtDatos_19)
        Me.GroupBox7.Controls.Add(Me.Label21)
        Me.GroupBox7.Controls.Add(Me.txtDatos_20)
        Me.GroupBox7.Controls.Add(Me.Label20)
        Me.GroupBox7.Controls.Add(Me.txtDatos_18)
        Me.GroupBox7.Enabled = False
        Me.GroupBox7.Location = New System.Drawing.Point(7, 368)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(708, 123)
        Me.GroupBox7.TabIndex = 14
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Características de la instalación"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label30)
        Me.Panel8.Controls.Add(Me.optDatos_17)
        Me.Panel8.Controls.Add(Me.optDatos_16)
        Me.Panel8.Location = New System.Drawing.Point(271, 90)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(163, 29)
        Me.Panel8.TabIndex = 33
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(2, 2)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 24)
        Me.Label30.TabIndex = 30
        Me.Label30.Text = "CONTADOR"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDatos_17
        '
        Me.optDatos_17.Location = New System.Drawing.Point(121, 6)
        Me.optDatos_17.Name = "optDatos_17"
        Me.optDatos_17.Size = New System.Drawing.Size(41, 16)
        Me.optDatos_17.TabIndex = 32
        Me.optDatos_17.Text = "No"
        '
        'optDatos_16
        '
        Me.optDatos_16.Location = New System.Drawing.Point(84, 6)
        Me.optDatos_16.Name = "optDatos_16"
        Me.optDatos_16.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_16.TabIndex = 31
        Me.optDatos_16.Text = "Sí"
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(583, 69)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(37, 24)
        Me.Label33.TabIndex = 32
        Me.Label33.Text = "m"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(362, 69)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(134, 24)
        Me.Label34.TabIndex = 31
        Me.Label34.Text = "PROFUNDIDAD OBRA"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_23
        '
        Me.txtDatos_23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_23.Location = New System.Drawing.Point(502, 71)
        Me.txtDatos_23.Name = "txtDatos_23"
        Me.txtDatos_23.Size = New System.Drawing.Size(80, 20)
        Me.txtDatos_23.TabIndex = 26
        Me.txtDatos_23.Text = "8.888'88"
        Me.txtDatos_23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(583, 45)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(37, 24)
        Me.Label31.TabIndex = 29
        Me.Label31.Text = "mm"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(362, 45)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(134, 24)
        Me.Label32.TabIndex = 28
        Me.Label32.Text = "DIÁMETRO IMPULSIÓN"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_21
        '
        Me.txtDatos_21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_21.Location = New System.Drawing.Point(502, 47)
        Me.txtDatos_21.Name = "txtDatos_21"
        Me.txtDatos_21.Size = New System.Drawing.Size(80, 20)
        Me.txtDatos_21.TabIndex = 24
        Me.txtDatos_21.Text = "8.888'88"
        Me.txtDatos_21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(178, 93)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(37, 24)
        Me.Label27.TabIndex = 23
        Me.Label27.Text = "m"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(3, 93)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(93, 24)
        Me.Label28.TabIndex = 22
        Me.Label28.Text = "PROF. BOMBA"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_24
        '
        Me.txtDatos_24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_24.Location = New System.Drawing.Point(97, 95)
        Me.txtDatos_24.Name = "txtDatos_24"
        Me.txtDatos_24.Size = New System.Drawing.Size(80, 20)
        Me.txtDatos_24.TabIndex = 27
        Me.txtDatos_24.Text = "8.888'88"
        Me.txtDatos_24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(178, 69)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(37, 24)
        Me.Label26.TabIndex = 20
        Me.Label26.Text = "cv"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(3, 69)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(93, 24)
        Me.Label25.TabIndex = 19
        Me.Label25.Text = "POT. BOMBA"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_22
        '
        Me.txtDatos_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_22.Location = New System.Drawing.Point(97, 71)
        Me.txtDatos_22.Name = "txtDatos_22"
        Me.txtDatos_22.Size = New System.Drawing.Size(80, 20)
        Me.txtDatos_22.TabIndex = 25
        Me.txtDatos_22.Text = "8.888'88"
        Me.txtDatos_22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(360, 21)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(93, 23)
        Me.Label22.TabIndex = 17
        Me.Label22.Text = "TIPO ENERGÍA"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_19
        '
        Me.txtDatos_19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_19.Location = New System.Drawing.Point(456, 23)
        Me.txtDatos_19.Name = "txtDatos_19"
        Me.txtDatos_19.Size = New System.Drawing.Size(245, 20)
        Me.txtDatos_19.TabIndex = 22
        Me.txtDatos_19.Text = "Eléctrica sumergida"
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(3, 45)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(93, 23)
        Me.Label21.TabIndex = 15
        Me.Label21.Text = "MARCA BOMBA"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_20
        '
        Me.txtDatos_20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_20.Location = New System.Drawing.Point(97, 47)
        Me.txtDatos_20.Name = "txtDatos_20"
        Me.txtDatos_20.Size = New System.Drawing.Size(245, 20)
        Me.txtDatos_20.TabIndex = 23
        Me.txtDatos_20.Text = "Eléctrica sumergida"
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(3, 21)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(93, 23)
        Me.Label20.TabIndex = 13
        Me.Label20.Text = "TIPO BOMBA"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_18
        '
        Me.txtDatos_18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_18.Location = New System.Drawing.Point(97, 23)
        Me.txtDatos_18.Name = "txtDatos_18"
        Me.txtDatos_18.Size = New System.Drawing.Size(245, 20)
        Me.txtDatos_18.TabIndex = 21
        Me.txtDatos_18.Text = "Eléctrica sumergida"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Panel2)
        Me.GroupBox6.Controls.Add(Me.Panel1)
        Me.GroupBox6.Enabled = False
        Me.GroupBox6.Location = New System.Drawing.Point(547, 257)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(168, 102)
        Me.GroupBox6.TabIndex = 20
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Facilidad para..."
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.optDatos_13)
        Me.Panel2.Controls.Add(Me.optDatos_12)
        Me.Panel2.Location = New System.Drawing.Point(2, 22)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(163, 29)
        Me.Panel2.TabIndex = 23
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(2, 3)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 24)
        Me.Label24.TabIndex = 23
        Me.Label24.Text = "ACCEDER"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDatos_13
        '
        Me.optDatos_13.Location = New System.Drawing.Point(119, 7)
        Me.optDatos_13.Name = "optDatos_13"
        Me.optDatos_13.Size = New System.Drawing.Size(41, 16)
        Me.optDatos_13.TabIndex = 22
        Me.optDatos_13.Text = "No"
        '
        'optDatos_12
        '
        Me.optDatos_12.Location = New System.Drawing.Point(82, 7)
        Me.optDatos_12.Name = "optDatos_12"
        Me.optDatos_12.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_12.TabIndex = 21
        Me.optDatos_12.Text = "Sí"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.optDatos_15)
        Me.Panel1.Controls.Add(Me.optDatos_14)
        Me.Panel1.Location = New System.Drawing.Point(2, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(163, 29)
        Me.Panel1.TabIndex = 22
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(2, 3)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 24)
        Me.Label23.TabIndex = 23
        Me.Label23.Text = "MEDIR"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDatos_15
        '
        Me.optDatos_15.Location = New System.Drawing.Point(119, 6)
        Me.optDatos_15.Name = "optDatos_15"
        Me.optDatos_15.Size = New System.Drawing.Size(41, 16)
        Me.optDatos_15.TabIndex = 22
        Me.optDatos_15.Text = "No"
        '
        'optDatos_14
        '
        Me.optDatos_14.Location = New System.Drawing.Point(82, 6)
        Me.optDatos_14.Name = "optDatos_14"
        Me.optDatos_14.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_14.TabIndex = 21
        Me.optDatos_14.Text = "Sí"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtDatos_16)
        Me.GroupBox5.Controls.Add(Me.Label35)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.txtDatos_17)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.txtDatos_15)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.txtDatos_14)
        Me.GroupBox5.Enabled = False
        Me.GroupBox5.Location = New System.Drawing.Point(7, 257)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(533, 102)
        Me.GroupBox5.TabIndex = 12
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Asignación hidrogeológica"
        '
        'txtDatos_16
        '
        Me.txtDatos_16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_16.Location = New System.Drawing.Point(333, 48)
        Me.txtDatos_16.Name = "txtDatos_16"
        Me.txtDatos_16.Size = New System.Drawing.Size(195, 20)
        Me.txtDatos_16.TabIndex = 18
        Me.txtDatos_16.Text = "Aguas subterráneas"
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(302, 46)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(34, 24)
        Me.Label35.TabIndex = 24
        Me.Label35.Text = "U.H."
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(5, 70)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 24)
        Me.Label19.TabIndex = 22
        Me.Label19.Text = "SIST. EXP."
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_17
        '
        Me.txtDatos_17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_17.Location = New System.Drawing.Point(91, 72)
        Me.txtDatos_17.Name = "txtDatos_17"
        Me.txtDatos_17.Size = New System.Drawing.Size(200, 20)
        Me.txtDatos_17.TabIndex = 19
        Me.txtDatos_17.Text = "Aguas subterráneas"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(5, 46)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 24)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "CUENCA"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_15
        '
        Me.txtDatos_15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_15.Location = New System.Drawing.Point(91, 48)
        Me.txtDatos_15.Name = "txtDatos_15"
        Me.txtDatos_15.Size = New System.Drawing.Size(200, 20)
        Me.txtDatos_15.TabIndex = 17
        Me.txtDatos_15.Text = "Aguas subterráneas"
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(5, 21)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 24)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "ACUÍFERO"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_14
        '
        Me.txtDatos_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_14.Location = New System.Drawing.Point(91, 23)
        Me.txtDatos_14.Name = "txtDatos_14"
        Me.txtDatos_14.Size = New System.Drawing.Size(437, 20)
        Me.txtDatos_14.TabIndex = 16
        Me.txtDatos_14.Text = "Aguas subterráneas"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(329, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(61, 23)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "NOMBRE"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_4
        '
        Me.txtDatos_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_4.Enabled = False
        Me.txtDatos_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_4.Location = New System.Drawing.Point(394, 22)
        Me.txtDatos_4.Name = "txtDatos_4"
        Me.txtDatos_4.Size = New System.Drawing.Size(321, 20)
        Me.txtDatos_4.TabIndex = 4
        Me.txtDatos_4.Text = "Aguas subterráneas"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Panel7)
        Me.GroupBox4.Controls.Add(Me.Panel6)
        Me.GroupBox4.Controls.Add(Me.Panel5)
        Me.GroupBox4.Controls.Add(Me.Panel4)
        Me.GroupBox4.Controls.Add(Me.Panel3)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.Location = New System.Drawing.Point(547, 73)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(168, 175)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Usos del agua"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label15)
        Me.Panel7.Controls.Add(Me.optDatos_11)
        Me.Panel7.Controls.Add(Me.optDatos_10)
        Me.Panel7.Location = New System.Drawing.Point(2, 141)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(163, 29)
        Me.Panel7.TabIndex = 34
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(2, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 24)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "AMBIENTAL"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDatos_11
        '
        Me.optDatos_11.Location = New System.Drawing.Point(119, 5)
        Me.optDatos_11.Name = "optDatos_11"
        Me.optDatos_11.Size = New System.Drawing.Size(41, 16)
        Me.optDatos_11.TabIndex = 31
        Me.optDatos_11.Text = "No"
        '
        'optDatos_10
        '
        Me.optDatos_10.Location = New System.Drawing.Point(82, 5)
        Me.optDatos_10.Name = "optDatos_10"
        Me.optDatos_10.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_10.TabIndex = 30
        Me.optDatos_10.Text = "Sí"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label14)
        Me.Panel6.Controls.Add(Me.optDatos_9)
        Me.Panel6.Controls.Add(Me.optDatos_8)
        Me.Panel6.Location = New System.Drawing.Point(2, 110)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(163, 29)
        Me.Panel6.TabIndex = 33
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(2, 2)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 24)
        Me.Label14.TabIndex = 29
        Me.Label14.Text = "INDUSTRIAL"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDatos_9
        '
        Me.optDatos_9.Location = New System.Drawing.Point(119, 5)
        Me.optDatos_9.Name = "optDatos_9"
        Me.optDatos_9.Size = New System.Drawing.Size(41, 16)
        Me.optDatos_9.TabIndex = 28
        Me.optDatos_9.Text = "No"
        '
        'optDatos_8
        '
        Me.optDatos_8.Location = New System.Drawing.Point(82, 5)
        Me.optDatos_8.Name = "optDatos_8"
        Me.optDatos_8.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_8.TabIndex = 27
        Me.optDatos_8.Text = "Sí"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label13)
        Me.Panel5.Controls.Add(Me.optDatos_7)
        Me.Panel5.Controls.Add(Me.optDatos_6)
        Me.Panel5.Location = New System.Drawing.Point(2, 79)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(163, 29)
        Me.Panel5.TabIndex = 32
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(2, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 24)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "AGRÍCOLA"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDatos_7
        '
        Me.optDatos_7.Location = New System.Drawing.Point(119, 5)
        Me.optDatos_7.Name = "optDatos_7"
        Me.optDatos_7.Size = New System.Drawing.Size(41, 16)
        Me.optDatos_7.TabIndex = 25
        Me.optDatos_7.Text = "No"
        '
        'optDatos_6
        '
        Me.optDatos_6.Location = New System.Drawing.Point(82, 5)
        Me.optDatos_6.Name = "optDatos_6"
        Me.optDatos_6.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_6.TabIndex = 24
        Me.optDatos_6.Text = "Sí"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.optDatos_5)
        Me.Panel4.Controls.Add(Me.optDatos_4)
        Me.Panel4.Location = New System.Drawing.Point(2, 48)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(163, 29)
        Me.Panel4.TabIndex = 31
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(2, 2)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 24)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "DOMÉSTICO"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDatos_5
        '
        Me.optDatos_5.Location = New System.Drawing.Point(119, 5)
        Me.optDatos_5.Name = "optDatos_5"
        Me.optDatos_5.Size = New System.Drawing.Size(41, 16)
        Me.optDatos_5.TabIndex = 22
        Me.optDatos_5.Text = "No"
        '
        'optDatos_4
        '
        Me.optDatos_4.Location = New System.Drawing.Point(82, 5)
        Me.optDatos_4.Name = "optDatos_4"
        Me.optDatos_4.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_4.TabIndex = 21
        Me.optDatos_4.Text = "Sí"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.optDatos_3)
        Me.Panel3.Controls.Add(Me.optDatos_2)
        Me.Panel3.Location = New System.Drawing.Point(2, 17)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(163, 29)
        Me.Panel3.TabIndex = 30
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(2, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 24)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "URBANO"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDatos_3
        '
        Me.optDatos_3.Location = New System.Drawing.Point(119, 6)
        Me.optDatos_3.Name = "optDatos_3"
        Me.optDatos_3.Size = New System.Drawing.Size(41, 16)
        Me.optDatos_3.TabIndex = 19
        Me.optDatos_3.Text = "No"
        '
        'optDatos_2
        '
        Me.optDatos_2.Location = New System.Drawing.Point(82, 6)
        Me.optDatos_2.Name = "optDatos_2"
        Me.optDatos_2.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_2.TabIndex = 18
        Me.optDatos_2.Text = "Sí"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtDatos_13)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtDatos_12)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtDatos_11)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtDatos_10)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtDatos_9)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtDatos_8)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtDatos_7)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtDatos_6)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtDatos_5)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(7, 73)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(533, 175)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Situación geográfica"
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(358, 29)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(54, 24)
        Me.Label29.TabIndex = 21
        Me.Label29.Text = "m.s.n.m."
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(246, 143)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 24)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "MUNICIPIO"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_13
        '
        Me.txtDatos_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_13.Location = New System.Drawing.Point(319, 144)
        Me.txtDatos_13.Name = "txtDatos_13"
        Me.txtDatos_13.Size = New System.Drawing.Size(209, 20)
        Me.txtDatos_13.TabIndex = 14
        Me.txtDatos_13.Text = "Aguas subterráneas"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(5, 143)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 24)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "PROVINCIA"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_12
        '
        Me.txtDatos_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_12.Location = New System.Drawing.Point(91, 144)
        Me.txtDatos_12.Name = "txtDatos_12"
        Me.txtDatos_12.Size = New System.Drawing.Size(141, 20)
        Me.txtDatos_12.TabIndex = 13
        Me.txtDatos_12.Text = "Aguas subterráneas"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(5, 117)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 24)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "PARAJE"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_11
        '
        Me.txtDatos_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_11.Location = New System.Drawing.Point(91, 119)
        Me.txtDatos_11.Name = "txtDatos_11"
        Me.txtDatos_11.Size = New System.Drawing.Size(437, 20)
        Me.txtDatos_11.TabIndex = 12
        Me.txtDatos_11.Text = "Aguas subterráneas"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 24)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "TOPONIMIA"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_10
        '
        Me.txtDatos_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_10.Location = New System.Drawing.Point(91, 94)
        Me.txtDatos_10.Name = "txtDatos_10"
        Me.txtDatos_10.Size = New System.Drawing.Size(437, 20)
        Me.txtDatos_10.TabIndex = 11
        Me.txtDatos_10.Text = "Aguas subterráneas"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.optDatos_1)
        Me.GroupBox3.Controls.Add(Me.optDatos_0)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(429, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(99, 36)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Nivelado"
        '
        'optDatos_1
        '
        Me.optDatos_1.Location = New System.Drawing.Point(55, 15)
        Me.optDatos_1.Name = "optDatos_1"
        Me.optDatos_1.Size = New System.Drawing.Size(38, 16)
        Me.optDatos_1.TabIndex = 1
        Me.optDatos_1.Text = "No"
        '
        'optDatos_0
        '
        Me.optDatos_0.Location = New System.Drawing.Point(8, 15)
        Me.optDatos_0.Name = "optDatos_0"
        Me.optDatos_0.Size = New System.Drawing.Size(40, 16)
        Me.optDatos_0.TabIndex = 0
        Me.optDatos_0.Text = "Sí"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(233, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 24)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "REFERENCIA"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_9
        '
        Me.txtDatos_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_9.Location = New System.Drawing.Point(324, 59)
        Me.txtDatos_9.Name = "txtDatos_9"
        Me.txtDatos_9.Size = New System.Drawing.Size(203, 20)
        Me.txtDatos_9.TabIndex = 10
        Me.txtDatos_9.Text = "Aguas subterráneas"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(233, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 24)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "COTA"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_8
        '
        Me.txtDatos_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_8.Location = New System.Drawing.Point(284, 31)
        Me.txtDatos_8.Name = "txtDatos_8"
        Me.txtDatos_8.Size = New System.Drawing.Size(71, 20)
        Me.txtDatos_8.TabIndex = 8
        Me.txtDatos_8.Text = "8.888'88"
        Me.txtDatos_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(168, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 24)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "HUSO"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_7
        '
        Me.txtDatos_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_7.Location = New System.Drawing.Point(168, 59)
        Me.txtDatos_7.Name = "txtDatos_7"
        Me.txtDatos_7.Size = New System.Drawing.Size(48, 20)
        Me.txtDatos_7.TabIndex = 7
        Me.txtDatos_7.Text = "88"
        Me.txtDatos_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(113, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 24)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Y"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_6
        '
        Me.txtDatos_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_6.Location = New System.Drawing.Point(84, 59)
        Me.txtDatos_6.Name = "txtDatos_6"
        Me.txtDatos_6.Size = New System.Drawing.Size(78, 20)
        Me.txtDatos_6.TabIndex = 6
        Me.txtDatos_6.Text = "8.888.888"
        Me.txtDatos_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(55, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 24)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Coordenadas UTM"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(32, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "X"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDatos_5
        '
        Me.txtDatos_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_5.Location = New System.Drawing.Point(6, 59)
        Me.txtDatos_5.Name = "txtDatos_5"
        Me.txtDatos_5.Size = New System.Drawing.Size(72, 20)
        Me.txtDatos_5.TabIndex = 5
        Me.txtDatos_5.Text = "888.888"
        Me.txtDatos_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDato_3
        '
        Me.lblDato_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDato_3.Location = New System.Drawing.Point(174, 20)
        Me.lblDato_3.Name = "lblDato_3"
        Me.lblDato_3.Size = New System.Drawing.Size(36, 23)
        Me.lblDato_3.TabIndex = 7
        Me.lblDato_3.Text = "TIPO"
        Me.lblDato_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_3
        '
        Me.txtDatos_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_3.Enabled = False
        Me.txtDatos_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_3.Location = New System.Drawing.Point(215, 22)
        Me.txtDatos_3.Name = "txtDatos_3"
        Me.txtDatos_3.Size = New System.Drawing.Size(108, 20)
        Me.txtDatos_3.TabIndex = 3
        Me.txtDatos_3.Text = "Aguas subterráneas"
        '
        'txtDatos_2
        '
        Me.txtDatos_2.BackColor = System.Drawing.SystemColors.Info
        Me.txtDatos_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_2.Enabled = False
        Me.txtDatos_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_2.Location = New System.Drawing.Point(124, 22)
        Me.txtDatos_2.Name = "txtDatos_2"
        Me.txtDatos_2.Size = New System.Drawing.Size(40, 20)
        Me.txtDatos_2.TabIndex = 2
        Me.txtDatos_2.Text = "8888"
        Me.txtDatos_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDatos_1
        '
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Info
        Me.txtDatos_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_1.Enabled = False
        Me.txtDatos_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_1.Location = New System.Drawing.Point(107, 22)
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.Size = New System.Drawing.Size(16, 20)
        Me.txtDatos_1.TabIndex = 1
        Me.txtDatos_1.Text = "8"
        Me.txtDatos_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDato_0
        '
        Me.lblDato_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDato_0.Location = New System.Drawing.Point(9, 20)
        Me.lblDato_0.Name = "lblDato_0"
        Me.lblDato_0.Size = New System.Drawing.Size(57, 23)
        Me.lblDato_0.TabIndex = 8
        Me.lblDato_0.Text = "CÓDIGO"
        Me.lblDato_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatos_0
        '
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Info
        Me.txtDatos_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_0.Enabled = False
        Me.txtDatos_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatos_0.Location = New System.Drawing.Point(66, 22)
        Me.txtDatos_0.Name = "txtDatos_0"
        Me.txtDatos_0.Size = New System.Drawing.Size(40, 20)
        Me.txtDatos_0.TabIndex = 0
        Me.txtDatos_0.Text = "8888"
        Me.txtDatos_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(562, 532)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Aceptar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(643, 532)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Cancelar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'FormFichaPiezometro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 567)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormFichaPiezometro"
        Me.Text = "Ficha de subterráneas "
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_25 As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_26 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents optDatos_17 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_16 As System.Windows.Forms.RadioButton
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_23 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_21 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_24 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_22 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_19 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_20 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_18 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents optDatos_13 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_12 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents optDatos_15 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_14 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDatos_16 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_17 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_15 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_14 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents optDatos_11 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_10 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents optDatos_9 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_8 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents optDatos_7 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_6 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents optDatos_5 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_4 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents optDatos_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_13 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_10 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optDatos_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_9 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_8 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_7 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_6 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_5 As System.Windows.Forms.TextBox
    Friend WithEvents lblDato_3 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDato_0 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Friend WithEvents LabelTipificacion As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
