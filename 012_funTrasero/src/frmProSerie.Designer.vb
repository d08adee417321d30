<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProSerie
#Region "Código generado por el Diseñador de Windows Forms "
    Inherits braraZo.ctlFormRelleno

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProSerie))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblFecha_2 = New System.Windows.Forms.Label()
        Me.lblFecha_1 = New System.Windows.Forms.Label()
        Me.DateTimePicker_2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker_1 = New System.Windows.Forms.DateTimePicker()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.txtDatos_0 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_0 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optTipoDat_4 = New System.Windows.Forms.RadioButton()
        Me.optTipoDat_3 = New System.Windows.Forms.RadioButton()
        Me.optTipoDat_2 = New System.Windows.Forms.RadioButton()
        Me.optTipoDat_1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.optTipoSer_15 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_12 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_11 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_10 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_9 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_8 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_7 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_6 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_5 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_4 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_2 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_1 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_3 = New System.Windows.Forms.RadioButton()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtDatos_6 = New System.Windows.Forms.TextBox()
        Me.txtDatos_5 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblGeogra = New System.Windows.Forms.Label()
        Me.txtDatos_4 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtEsta_11 = New System.Windows.Forms.Label()
        Me.lblEsta_11 = New System.Windows.Forms.Label()
        Me.txtEsta_10 = New System.Windows.Forms.Label()
        Me.lblEsta_10 = New System.Windows.Forms.Label()
        Me.txtEsta_9 = New System.Windows.Forms.Label()
        Me.txtEsta_8 = New System.Windows.Forms.Label()
        Me.txtEsta_7 = New System.Windows.Forms.Label()
        Me.txtEsta_6 = New System.Windows.Forms.Label()
        Me.txtEsta_5 = New System.Windows.Forms.Label()
        Me.txtEsta_4 = New System.Windows.Forms.Label()
        Me.txtEsta_3 = New System.Windows.Forms.Label()
        Me.txtEsta_2 = New System.Windows.Forms.Label()
        Me.txtEsta_1 = New System.Windows.Forms.Label()
        Me.txtEsta_0 = New System.Windows.Forms.Label()
        Me.lblEsta_9 = New System.Windows.Forms.Label()
        Me.lblEsta_8 = New System.Windows.Forms.Label()
        Me.lblEsta_7 = New System.Windows.Forms.Label()
        Me.lblEsta_6 = New System.Windows.Forms.Label()
        Me.lblEsta_5 = New System.Windows.Forms.Label()
        Me.lblEsta_4 = New System.Windows.Forms.Label()
        Me.lblEsta_3 = New System.Windows.Forms.Label()
        Me.lblEsta_2 = New System.Windows.Forms.Label()
        Me.lblEsta_1 = New System.Windows.Forms.Label()
        Me.lblEsta_0 = New System.Windows.Forms.Label()
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox()
        Me.lblRotulo_2 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.optTipoAgr_2 = New System.Windows.Forms.RadioButton()
        Me.optTipoAgr_1 = New System.Windows.Forms.RadioButton()
        Me.lblRotulo_7 = New System.Windows.Forms.Label()
        Me.txtDatos_7 = New System.Windows.Forms.TextBox()
        Me.panSalir = New System.Windows.Forms.Panel()
        Me.panTodo = New System.Windows.Forms.Panel()
        Me.optTipoSer_13 = New System.Windows.Forms.RadioButton()
        Me.optTipoSer_14 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.panSalir.SuspendLayout()
        Me.panTodo.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblFecha_2)
        Me.GroupBox1.Controls.Add(Me.lblFecha_1)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_2)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker_1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'lblFecha_2
        '
        resources.ApplyResources(Me.lblFecha_2, "lblFecha_2")
        Me.lblFecha_2.Name = "lblFecha_2"
        '
        'lblFecha_1
        '
        resources.ApplyResources(Me.lblFecha_1, "lblFecha_1")
        Me.lblFecha_1.Name = "lblFecha_1"
        '
        'DateTimePicker_2
        '
        resources.ApplyResources(Me.DateTimePicker_2, "DateTimePicker_2")
        Me.DateTimePicker_2.Name = "DateTimePicker_2"
        '
        'DateTimePicker_1
        '
        resources.ApplyResources(Me.DateTimePicker_1, "DateTimePicker_1")
        Me.DateTimePicker_1.Name = "DateTimePicker_1"
        Me.DateTimePicker_1.Value = New Date(2007, 6, 7, 0, 0, 0, 0)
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
        'txtDatos_0
        '
        Me.txtDatos_0.AcceptsReturn = True
        Me.txtDatos_0.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_0.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_0, "txtDatos_0")
        Me.txtDatos_0.Name = "txtDatos_0"
        '
        'lblRotulo_0
        '
        resources.ApplyResources(Me.lblRotulo_0, "lblRotulo_0")
        Me.lblRotulo_0.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_0.Name = "lblRotulo_0"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.optTipoDat_4)
        Me.GroupBox2.Controls.Add(Me.optTipoDat_3)
        Me.GroupBox2.Controls.Add(Me.optTipoDat_2)
        Me.GroupBox2.Controls.Add(Me.optTipoDat_1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'optTipoDat_4
        '
        resources.ApplyResources(Me.optTipoDat_4, "optTipoDat_4")
        Me.optTipoDat_4.Name = "optTipoDat_4"
        Me.optTipoDat_4.TabStop = True
        Me.optTipoDat_4.UseVisualStyleBackColor = True
        '
        'optTipoDat_3
        '
        resources.ApplyResources(Me.optTipoDat_3, "optTipoDat_3")
        Me.optTipoDat_3.Name = "optTipoDat_3"
        Me.optTipoDat_3.TabStop = True
        Me.optTipoDat_3.UseVisualStyleBackColor = True
        '
        'optTipoDat_2
        '
        resources.ApplyResources(Me.optTipoDat_2, "optTipoDat_2")
        Me.optTipoDat_2.Name = "optTipoDat_2"
        Me.optTipoDat_2.TabStop = True
        Me.optTipoDat_2.UseVisualStyleBackColor = True
        '
        'optTipoDat_1
        '
        resources.ApplyResources(Me.optTipoDat_1, "optTipoDat_1")
        Me.optTipoDat_1.Name = "optTipoDat_1"
        Me.optTipoDat_1.TabStop = True
        Me.optTipoDat_1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.optTipoSer_14)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_13)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_15)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_12)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_11)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_10)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_9)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_8)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_7)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_6)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_5)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_4)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_2)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_1)
        Me.GroupBox3.Controls.Add(Me.optTipoSer_3)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'optTipoSer_15
        '
        resources.ApplyResources(Me.optTipoSer_15, "optTipoSer_15")
        Me.optTipoSer_15.Name = "optTipoSer_15"
        Me.optTipoSer_15.TabStop = True
        Me.optTipoSer_15.UseVisualStyleBackColor = True
        '
        'optTipoSer_12
        '
        resources.ApplyResources(Me.optTipoSer_12, "optTipoSer_12")
        Me.optTipoSer_12.Name = "optTipoSer_12"
        Me.optTipoSer_12.TabStop = True
        Me.optTipoSer_12.UseVisualStyleBackColor = True
        '
        'optTipoSer_11
        '
        resources.ApplyResources(Me.optTipoSer_11, "optTipoSer_11")
        Me.optTipoSer_11.Name = "optTipoSer_11"
        Me.optTipoSer_11.TabStop = True
        Me.optTipoSer_11.UseVisualStyleBackColor = True
        '
        'optTipoSer_10
        '
        resources.ApplyResources(Me.optTipoSer_10, "optTipoSer_10")
        Me.optTipoSer_10.Name = "optTipoSer_10"
        Me.optTipoSer_10.TabStop = True
        Me.optTipoSer_10.UseVisualStyleBackColor = True
        '
        'optTipoSer_9
        '
        resources.ApplyResources(Me.optTipoSer_9, "optTipoSer_9")
        Me.optTipoSer_9.Name = "optTipoSer_9"
        Me.optTipoSer_9.TabStop = True
        Me.optTipoSer_9.UseVisualStyleBackColor = True
        '
        'optTipoSer_8
        '
        resources.ApplyResources(Me.optTipoSer_8, "optTipoSer_8")
        Me.optTipoSer_8.Name = "optTipoSer_8"
        Me.optTipoSer_8.TabStop = True
        Me.optTipoSer_8.UseVisualStyleBackColor = True
        '
        'optTipoSer_7
        '
        resources.ApplyResources(Me.optTipoSer_7, "optTipoSer_7")
        Me.optTipoSer_7.Name = "optTipoSer_7"
        Me.optTipoSer_7.TabStop = True
        Me.optTipoSer_7.UseVisualStyleBackColor = True
        '
        'optTipoSer_6
        '
        resources.ApplyResources(Me.optTipoSer_6, "optTipoSer_6")
        Me.optTipoSer_6.Name = "optTipoSer_6"
        Me.optTipoSer_6.TabStop = True
        Me.optTipoSer_6.UseVisualStyleBackColor = True
        '
        'optTipoSer_5
        '
        resources.ApplyResources(Me.optTipoSer_5, "optTipoSer_5")
        Me.optTipoSer_5.Name = "optTipoSer_5"
        Me.optTipoSer_5.TabStop = True
        Me.optTipoSer_5.UseVisualStyleBackColor = True
        '
        'optTipoSer_4
        '
        resources.ApplyResources(Me.optTipoSer_4, "optTipoSer_4")
        Me.optTipoSer_4.Name = "optTipoSer_4"
        Me.optTipoSer_4.TabStop = True
        Me.optTipoSer_4.UseVisualStyleBackColor = True
        '
        'optTipoSer_2
        '
        resources.ApplyResources(Me.optTipoSer_2, "optTipoSer_2")
        Me.optTipoSer_2.Name = "optTipoSer_2"
        Me.optTipoSer_2.TabStop = True
        Me.optTipoSer_2.UseVisualStyleBackColor = True
        '
        'optTipoSer_1
        '
        resources.ApplyResources(Me.optTipoSer_1, "optTipoSer_1")
        Me.optTipoSer_1.Name = "optTipoSer_1"
        Me.optTipoSer_1.TabStop = True
        Me.optTipoSer_1.UseVisualStyleBackColor = True
        '
        'optTipoSer_3
        '
        resources.ApplyResources(Me.optTipoSer_3, "optTipoSer_3")
        Me.optTipoSer_3.Name = "optTipoSer_3"
        Me.optTipoSer_3.TabStop = True
        Me.optTipoSer_3.UseVisualStyleBackColor = True
        '
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        Me.txtDatos_1.ReadOnly = True
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.txtDatos_6)
        Me.GroupBox4.Controls.Add(Me.txtDatos_5)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.lblGeogra)
        Me.GroupBox4.Controls.Add(Me.txtDatos_4)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtDatos_3)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.txtDatos_2)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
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
        'txtDatos_5
        '
        Me.txtDatos_5.AcceptsReturn = True
        Me.txtDatos_5.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_5.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_5, "txtDatos_5")
        Me.txtDatos_5.Name = "txtDatos_5"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Name = "Label5"
        '
        'lblGeogra
        '
        Me.lblGeogra.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.lblGeogra, "lblGeogra")
        Me.lblGeogra.Name = "lblGeogra"
        '
        'txtDatos_4
        '
        Me.txtDatos_4.AcceptsReturn = True
        Me.txtDatos_4.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_4.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_4, "txtDatos_4")
        Me.txtDatos_4.Name = "txtDatos_4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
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
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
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
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Name = "Label4"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.txtEsta_11)
        Me.GroupBox5.Controls.Add(Me.lblEsta_11)
        Me.GroupBox5.Controls.Add(Me.txtEsta_10)
        Me.GroupBox5.Controls.Add(Me.lblEsta_10)
        Me.GroupBox5.Controls.Add(Me.txtEsta_9)
        Me.GroupBox5.Controls.Add(Me.txtEsta_8)
        Me.GroupBox5.Controls.Add(Me.txtEsta_7)
        Me.GroupBox5.Controls.Add(Me.txtEsta_6)
        Me.GroupBox5.Controls.Add(Me.txtEsta_5)
        Me.GroupBox5.Controls.Add(Me.txtEsta_4)
        Me.GroupBox5.Controls.Add(Me.txtEsta_3)
        Me.GroupBox5.Controls.Add(Me.txtEsta_2)
        Me.GroupBox5.Controls.Add(Me.txtEsta_1)
        Me.GroupBox5.Controls.Add(Me.txtEsta_0)
        Me.GroupBox5.Controls.Add(Me.lblEsta_9)
        Me.GroupBox5.Controls.Add(Me.lblEsta_8)
        Me.GroupBox5.Controls.Add(Me.lblEsta_7)
        Me.GroupBox5.Controls.Add(Me.lblEsta_6)
        Me.GroupBox5.Controls.Add(Me.lblEsta_5)
        Me.GroupBox5.Controls.Add(Me.lblEsta_4)
        Me.GroupBox5.Controls.Add(Me.lblEsta_3)
        Me.GroupBox5.Controls.Add(Me.lblEsta_2)
        Me.GroupBox5.Controls.Add(Me.lblEsta_1)
        Me.GroupBox5.Controls.Add(Me.lblEsta_0)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'txtEsta_11
        '
        Me.txtEsta_11.BackColor = System.Drawing.Color.White
        Me.txtEsta_11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_11.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_11, "txtEsta_11")
        Me.txtEsta_11.Name = "txtEsta_11"
        '
        'lblEsta_11
        '
        Me.lblEsta_11.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_11.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_11, "lblEsta_11")
        Me.lblEsta_11.Name = "lblEsta_11"
        '
        'txtEsta_10
        '
        Me.txtEsta_10.BackColor = System.Drawing.Color.White
        Me.txtEsta_10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_10.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_10, "txtEsta_10")
        Me.txtEsta_10.Name = "txtEsta_10"
        '
        'lblEsta_10
        '
        Me.lblEsta_10.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_10.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_10, "lblEsta_10")
        Me.lblEsta_10.Name = "lblEsta_10"
        '
        'txtEsta_9
        '
        Me.txtEsta_9.BackColor = System.Drawing.Color.White
        Me.txtEsta_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_9.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_9, "txtEsta_9")
        Me.txtEsta_9.Name = "txtEsta_9"
        '
        'txtEsta_8
        '
        Me.txtEsta_8.BackColor = System.Drawing.Color.White
        Me.txtEsta_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_8.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_8, "txtEsta_8")
        Me.txtEsta_8.Name = "txtEsta_8"
        '
        'txtEsta_7
        '
        Me.txtEsta_7.BackColor = System.Drawing.Color.White
        Me.txtEsta_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_7.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_7, "txtEsta_7")
        Me.txtEsta_7.Name = "txtEsta_7"
        '
        'txtEsta_6
        '
        Me.txtEsta_6.BackColor = System.Drawing.Color.White
        Me.txtEsta_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_6, "txtEsta_6")
        Me.txtEsta_6.Name = "txtEsta_6"
        '
        'txtEsta_5
        '
        Me.txtEsta_5.BackColor = System.Drawing.Color.White
        Me.txtEsta_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_5, "txtEsta_5")
        Me.txtEsta_5.Name = "txtEsta_5"
        '
        'txtEsta_4
        '
        Me.txtEsta_4.BackColor = System.Drawing.Color.White
        Me.txtEsta_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_4, "txtEsta_4")
        Me.txtEsta_4.Name = "txtEsta_4"
        '
        'txtEsta_3
        '
        Me.txtEsta_3.BackColor = System.Drawing.Color.White
        Me.txtEsta_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_3, "txtEsta_3")
        Me.txtEsta_3.Name = "txtEsta_3"
        '
        'txtEsta_2
        '
        Me.txtEsta_2.BackColor = System.Drawing.Color.White
        Me.txtEsta_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_2, "txtEsta_2")
        Me.txtEsta_2.Name = "txtEsta_2"
        '
        'txtEsta_1
        '
        Me.txtEsta_1.BackColor = System.Drawing.Color.White
        Me.txtEsta_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_1, "txtEsta_1")
        Me.txtEsta_1.Name = "txtEsta_1"
        '
        'txtEsta_0
        '
        Me.txtEsta_0.BackColor = System.Drawing.Color.White
        Me.txtEsta_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEsta_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtEsta_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.txtEsta_0, "txtEsta_0")
        Me.txtEsta_0.Name = "txtEsta_0"
        '
        'lblEsta_9
        '
        Me.lblEsta_9.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_9.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_9, "lblEsta_9")
        Me.lblEsta_9.Name = "lblEsta_9"
        '
        'lblEsta_8
        '
        Me.lblEsta_8.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_8.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_8, "lblEsta_8")
        Me.lblEsta_8.Name = "lblEsta_8"
        '
        'lblEsta_7
        '
        Me.lblEsta_7.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_7.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_7, "lblEsta_7")
        Me.lblEsta_7.Name = "lblEsta_7"
        '
        'lblEsta_6
        '
        Me.lblEsta_6.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_6, "lblEsta_6")
        Me.lblEsta_6.Name = "lblEsta_6"
        '
        'lblEsta_5
        '
        Me.lblEsta_5.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_5, "lblEsta_5")
        Me.lblEsta_5.Name = "lblEsta_5"
        '
        'lblEsta_4
        '
        Me.lblEsta_4.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_4, "lblEsta_4")
        Me.lblEsta_4.Name = "lblEsta_4"
        '
        'lblEsta_3
        '
        Me.lblEsta_3.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_3, "lblEsta_3")
        Me.lblEsta_3.Name = "lblEsta_3"
        '
        'lblEsta_2
        '
        Me.lblEsta_2.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_2, "lblEsta_2")
        Me.lblEsta_2.Name = "lblEsta_2"
        '
        'lblEsta_1
        '
        Me.lblEsta_1.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_1, "lblEsta_1")
        Me.lblEsta_1.Name = "lblEsta_1"
        '
        'lblEsta_0
        '
        Me.lblEsta_0.BackColor = System.Drawing.Color.Transparent
        Me.lblEsta_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEsta_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblEsta_0, "lblEsta_0")
        Me.lblEsta_0.Name = "lblEsta_0"
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatos_1.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDatos_1, "cmbDatos_1")
        Me.cmbDatos_1.Name = "cmbDatos_1"
        '
        'lblRotulo_2
        '
        resources.ApplyResources(Me.lblRotulo_2, "lblRotulo_2")
        Me.lblRotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_2.ForeColor = System.Drawing.Color.Maroon
        Me.lblRotulo_2.Name = "lblRotulo_2"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.optTipoAgr_2)
        Me.GroupBox6.Controls.Add(Me.optTipoAgr_1)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'optTipoAgr_2
        '
        resources.ApplyResources(Me.optTipoAgr_2, "optTipoAgr_2")
        Me.optTipoAgr_2.Name = "optTipoAgr_2"
        Me.optTipoAgr_2.TabStop = True
        Me.optTipoAgr_2.UseVisualStyleBackColor = True
        '
        'optTipoAgr_1
        '
        resources.ApplyResources(Me.optTipoAgr_1, "optTipoAgr_1")
        Me.optTipoAgr_1.Name = "optTipoAgr_1"
        Me.optTipoAgr_1.TabStop = True
        Me.optTipoAgr_1.UseVisualStyleBackColor = True
        '
        'lblRotulo_7
        '
        resources.ApplyResources(Me.lblRotulo_7, "lblRotulo_7")
        Me.lblRotulo_7.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_7.Name = "lblRotulo_7"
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
        'panSalir
        '
        Me.panSalir.BackColor = System.Drawing.Color.Transparent
        Me.panSalir.Controls.Add(Me.picAceptar)
        resources.ApplyResources(Me.panSalir, "panSalir")
        Me.panSalir.Name = "panSalir"
        '
        'panTodo
        '
        Me.panTodo.BackColor = System.Drawing.Color.Transparent
        Me.panTodo.Controls.Add(Me.txtDatos_7)
        Me.panTodo.Controls.Add(Me.lblRotulo_7)
        Me.panTodo.Controls.Add(Me.GroupBox6)
        Me.panTodo.Controls.Add(Me.lblRotulo_2)
        Me.panTodo.Controls.Add(Me.cmbDatos_1)
        Me.panTodo.Controls.Add(Me.GroupBox5)
        Me.panTodo.Controls.Add(Me.GroupBox4)
        Me.panTodo.Controls.Add(Me.txtDatos_1)
        Me.panTodo.Controls.Add(Me.lblRotulo_1)
        Me.panTodo.Controls.Add(Me.GroupBox3)
        Me.panTodo.Controls.Add(Me.GroupBox2)
        Me.panTodo.Controls.Add(Me.GroupBox1)
        Me.panTodo.Controls.Add(Me.txtDatos_0)
        Me.panTodo.Controls.Add(Me.lblRotulo_0)
        resources.ApplyResources(Me.panTodo, "panTodo")
        Me.panTodo.Name = "panTodo"
        '
        'optTipoSer_13
        '
        resources.ApplyResources(Me.optTipoSer_13, "optTipoSer_13")
        Me.optTipoSer_13.Name = "optTipoSer_13"
        Me.optTipoSer_13.TabStop = True
        Me.optTipoSer_13.UseVisualStyleBackColor = True
        '
        'optTipoSer_14
        '
        resources.ApplyResources(Me.optTipoSer_14, "optTipoSer_14")
        Me.optTipoSer_14.Name = "optTipoSer_14"
        Me.optTipoSer_14.TabStop = True
        Me.optTipoSer_14.UseVisualStyleBackColor = True
        '
        'frmProSerie
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.panTodo)
        Me.Controls.Add(Me.panSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProSerie"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.picAceptar.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.panSalir.ResumeLayout(False)
        Me.panTodo.ResumeLayout(False)
        Me.panTodo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
    Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker_2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker_1 As System.Windows.Forms.DateTimePicker
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Public WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_0 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optTipoDat_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoDat_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_6 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_5 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_4 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_8 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_7 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_9 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_10 As System.Windows.Forms.RadioButton
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents optTipoDat_4 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Public WithEvents txtEsta_0 As System.Windows.Forms.Label
    Public WithEvents lblEsta_0 As System.Windows.Forms.Label
    Public WithEvents txtEsta_9 As System.Windows.Forms.Label
    Public WithEvents lblEsta_9 As System.Windows.Forms.Label
    Public WithEvents txtEsta_8 As System.Windows.Forms.Label
    Public WithEvents lblEsta_8 As System.Windows.Forms.Label
    Public WithEvents txtEsta_7 As System.Windows.Forms.Label
    Public WithEvents lblEsta_7 As System.Windows.Forms.Label
    Public WithEvents txtEsta_6 As System.Windows.Forms.Label
    Public WithEvents lblEsta_6 As System.Windows.Forms.Label
    Public WithEvents txtEsta_5 As System.Windows.Forms.Label
    Public WithEvents lblEsta_5 As System.Windows.Forms.Label
    Public WithEvents txtEsta_4 As System.Windows.Forms.Label
    Public WithEvents lblEsta_4 As System.Windows.Forms.Label
    Public WithEvents txtEsta_3 As System.Windows.Forms.Label
    Public WithEvents lblEsta_3 As System.Windows.Forms.Label
    Public WithEvents txtEsta_2 As System.Windows.Forms.Label
    Public WithEvents lblEsta_2 As System.Windows.Forms.Label
    Public WithEvents txtEsta_1 As System.Windows.Forms.Label
    Public WithEvents lblEsta_1 As System.Windows.Forms.Label
    Public WithEvents txtEsta_11 As System.Windows.Forms.Label
    Public WithEvents lblEsta_11 As System.Windows.Forms.Label
    Public WithEvents txtEsta_10 As System.Windows.Forms.Label
    Public WithEvents lblEsta_10 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblGeogra As System.Windows.Forms.Label
    Public WithEvents txtDatos_5 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_6 As System.Windows.Forms.TextBox
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
    Public WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents optTipoAgr_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoAgr_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_11 As System.Windows.Forms.RadioButton
    Public WithEvents lblRotulo_7 As System.Windows.Forms.Label
    Public WithEvents txtDatos_7 As System.Windows.Forms.TextBox
    Friend WithEvents panSalir As System.Windows.Forms.Panel
    Friend WithEvents panTodo As System.Windows.Forms.Panel
    Friend WithEvents optTipoSer_12 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_15 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_14 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoSer_13 As System.Windows.Forms.RadioButton
#End Region
End Class
