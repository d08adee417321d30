<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTabla2Capa_2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTabla2Capa_2))
        Me.panTop = New System.Windows.Forms.Panel
        Me.panBotonesTop_1 = New System.Windows.Forms.Panel
        Me.optPesta_3 = New System.Windows.Forms.RadioButton
        Me.optPesta_2 = New System.Windows.Forms.RadioButton
        Me.optPesta_1 = New System.Windows.Forms.RadioButton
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
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnEnlaza = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.DataGridView_2 = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txt_Select = New System.Windows.Forms.TextBox
        Me.btnRellena = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.lblRotulo_1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.DataGridView_1 = New System.Windows.Forms.DataGridView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnConectar = New System.Windows.Forms.Button
        Me.opt_Origen_4 = New System.Windows.Forms.RadioButton
        Me.lblAviso = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txt_Rotulo_4 = New System.Windows.Forms.TextBox
        Me.lbl_Rotulo_4 = New System.Windows.Forms.Label
        Me.txt_Rotulo_3 = New System.Windows.Forms.TextBox
        Me.lbl_Rotulo_3 = New System.Windows.Forms.Label
        Me.txt_Rotulo_2 = New System.Windows.Forms.TextBox
        Me.lbl_Rotulo_2 = New System.Windows.Forms.Label
        Me.txt_Rotulo_1 = New System.Windows.Forms.TextBox
        Me.lbl_Rotulo_1 = New System.Windows.Forms.Label
        Me.opt_Origen_1 = New System.Windows.Forms.RadioButton
        Me.txt_Conexion = New System.Windows.Forms.TextBox
        Me.opt_Origen_3 = New System.Windows.Forms.RadioButton
        Me.opt_Origen_2 = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtBuscar_0 = New System.Windows.Forms.TextBox
        Me.cmdBuscar_0 = New System.Windows.Forms.Button
        Me.lblDatos_0 = New System.Windows.Forms.Label
        Me.panTop.SuspendLayout()
        Me.panBotonesTop_1.SuspendLayout()
        Me.panBot.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.panCen.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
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
        Me.panBotonesTop_1.Controls.Add(Me.optPesta_3)
        Me.panBotonesTop_1.Controls.Add(Me.optPesta_2)
        Me.panBotonesTop_1.Controls.Add(Me.optPesta_1)
        resources.ApplyResources(Me.panBotonesTop_1, "panBotonesTop_1")
        Me.panBotonesTop_1.Name = "panBotonesTop_1"
        '
        'optPesta_3
        '
        resources.ApplyResources(Me.optPesta_3, "optPesta_3")
        Me.optPesta_3.Name = "optPesta_3"
        Me.optPesta_3.TabStop = True
        Me.optPesta_3.UseVisualStyleBackColor = True
        '
        'optPesta_2
        '
        resources.ApplyResources(Me.optPesta_2, "optPesta_2")
        Me.optPesta_2.Name = "optPesta_2"
        Me.optPesta_2.TabStop = True
        Me.optPesta_2.UseVisualStyleBackColor = True
        '
        'optPesta_1
        '
        resources.ApplyResources(Me.optPesta_1, "optPesta_1")
        Me.optPesta_1.Name = "optPesta_1"
        Me.optPesta_1.TabStop = True
        Me.optPesta_1.UseVisualStyleBackColor = True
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
        Me.panCen.Controls.Add(Me.GroupBox7)
        Me.panCen.Controls.Add(Me.GroupBox2)
        Me.panCen.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.GroupBox8)
        Me.GroupBox7.Controls.Add(Me.GroupBox10)
        Me.GroupBox7.Controls.Add(Me.btnEnlaza)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.GroupBox9)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.ComboBox5)
        Me.GroupBox8.Controls.Add(Me.ComboBox7)
        Me.GroupBox8.Controls.Add(Me.Label7)
        Me.GroupBox8.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox5, "ComboBox5")
        Me.ComboBox5.Name = "ComboBox5"
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox7, "ComboBox7")
        Me.ComboBox7.Name = "ComboBox7"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Name = "Label8"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label9)
        Me.GroupBox10.Controls.Add(Me.ComboBox4)
        Me.GroupBox10.Controls.Add(Me.Label5)
        Me.GroupBox10.Controls.Add(Me.Label6)
        resources.ApplyResources(Me.GroupBox10, "GroupBox10")
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.TabStop = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox4, "ComboBox4")
        Me.ComboBox4.Name = "ComboBox4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Name = "Label6"
        '
        'btnEnlaza
        '
        resources.ApplyResources(Me.btnEnlaza, "btnEnlaza")
        Me.btnEnlaza.Name = "btnEnlaza"
        Me.btnEnlaza.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Name = "Label4"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.DataGridView_2)
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        '
        'DataGridView_2
        '
        Me.DataGridView_2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_2, "DataGridView_2")
        Me.DataGridView_2.Name = "DataGridView_2"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.txt_Select)
        Me.GroupBox2.Controls.Add(Me.btnRellena)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Controls.Add(Me.lblRotulo_1)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'txt_Select
        '
        Me.txt_Select.AcceptsReturn = True
        Me.txt_Select.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Select.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_Select.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txt_Select, "txt_Select")
        Me.txt_Select.Name = "txt_Select"
        '
        'btnRellena
        '
        resources.ApplyResources(Me.btnRellena, "btnRellena")
        Me.btnRellena.Name = "btnRellena"
        Me.btnRellena.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.ComboBox3)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.ComboBox2)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox3, "ComboBox3")
        Me.ComboBox3.Name = "ComboBox3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox2, "ComboBox2")
        Me.ComboBox2.Name = "ComboBox2"
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.Name = "ComboBox1"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.DataGridView_1)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'DataGridView_1
        '
        Me.DataGridView_1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridView_1, "DataGridView_1")
        Me.DataGridView_1.Name = "DataGridView_1"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btnConectar)
        Me.GroupBox1.Controls.Add(Me.opt_Origen_4)
        Me.GroupBox1.Controls.Add(Me.lblAviso)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.opt_Origen_1)
        Me.GroupBox1.Controls.Add(Me.txt_Conexion)
        Me.GroupBox1.Controls.Add(Me.opt_Origen_3)
        Me.GroupBox1.Controls.Add(Me.opt_Origen_2)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btnConectar
        '
        Me.btnConectar.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnConectar, "btnConectar")
        Me.btnConectar.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnConectar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnConectar.Name = "btnConectar"
        Me.btnConectar.UseVisualStyleBackColor = False
        '
        'opt_Origen_4
        '
        resources.ApplyResources(Me.opt_Origen_4, "opt_Origen_4")
        Me.opt_Origen_4.Name = "opt_Origen_4"
        Me.opt_Origen_4.TabStop = True
        Me.opt_Origen_4.UseVisualStyleBackColor = True
        '
        'lblAviso
        '
        resources.ApplyResources(Me.lblAviso, "lblAviso")
        Me.lblAviso.ForeColor = System.Drawing.Color.DarkRed
        Me.lblAviso.Name = "lblAviso"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txt_Rotulo_4)
        Me.GroupBox3.Controls.Add(Me.lbl_Rotulo_4)
        Me.GroupBox3.Controls.Add(Me.txt_Rotulo_3)
        Me.GroupBox3.Controls.Add(Me.lbl_Rotulo_3)
        Me.GroupBox3.Controls.Add(Me.txt_Rotulo_2)
        Me.GroupBox3.Controls.Add(Me.lbl_Rotulo_2)
        Me.GroupBox3.Controls.Add(Me.txt_Rotulo_1)
        Me.GroupBox3.Controls.Add(Me.lbl_Rotulo_1)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'txt_Rotulo_4
        '
        Me.txt_Rotulo_4.AcceptsReturn = True
        Me.txt_Rotulo_4.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Rotulo_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_Rotulo_4.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txt_Rotulo_4, "txt_Rotulo_4")
        Me.txt_Rotulo_4.Name = "txt_Rotulo_4"
        '
        'lbl_Rotulo_4
        '
        resources.ApplyResources(Me.lbl_Rotulo_4, "lbl_Rotulo_4")
        Me.lbl_Rotulo_4.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Rotulo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_Rotulo_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Rotulo_4.Name = "lbl_Rotulo_4"
        '
        'txt_Rotulo_3
        '
        Me.txt_Rotulo_3.AcceptsReturn = True
        Me.txt_Rotulo_3.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Rotulo_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_Rotulo_3.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txt_Rotulo_3, "txt_Rotulo_3")
        Me.txt_Rotulo_3.Name = "txt_Rotulo_3"
        '
        'lbl_Rotulo_3
        '
        resources.ApplyResources(Me.lbl_Rotulo_3, "lbl_Rotulo_3")
        Me.lbl_Rotulo_3.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Rotulo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_Rotulo_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Rotulo_3.Name = "lbl_Rotulo_3"
        '
        'txt_Rotulo_2
        '
        Me.txt_Rotulo_2.AcceptsReturn = True
        Me.txt_Rotulo_2.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Rotulo_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_Rotulo_2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txt_Rotulo_2, "txt_Rotulo_2")
        Me.txt_Rotulo_2.Name = "txt_Rotulo_2"
        '
        'lbl_Rotulo_2
        '
        resources.ApplyResources(Me.lbl_Rotulo_2, "lbl_Rotulo_2")
        Me.lbl_Rotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Rotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_Rotulo_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Rotulo_2.Name = "lbl_Rotulo_2"
        '
        'txt_Rotulo_1
        '
        Me.txt_Rotulo_1.AcceptsReturn = True
        Me.txt_Rotulo_1.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Rotulo_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_Rotulo_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txt_Rotulo_1, "txt_Rotulo_1")
        Me.txt_Rotulo_1.Name = "txt_Rotulo_1"
        '
        'lbl_Rotulo_1
        '
        resources.ApplyResources(Me.lbl_Rotulo_1, "lbl_Rotulo_1")
        Me.lbl_Rotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Rotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_Rotulo_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Rotulo_1.Name = "lbl_Rotulo_1"
        '
        'opt_Origen_1
        '
        resources.ApplyResources(Me.opt_Origen_1, "opt_Origen_1")
        Me.opt_Origen_1.Name = "opt_Origen_1"
        Me.opt_Origen_1.TabStop = True
        Me.opt_Origen_1.UseVisualStyleBackColor = True
        '
        'txt_Conexion
        '
        Me.txt_Conexion.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.txt_Conexion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txt_Conexion, "txt_Conexion")
        Me.txt_Conexion.Name = "txt_Conexion"
        '
        'opt_Origen_3
        '
        resources.ApplyResources(Me.opt_Origen_3, "opt_Origen_3")
        Me.opt_Origen_3.Name = "opt_Origen_3"
        Me.opt_Origen_3.TabStop = True
        Me.opt_Origen_3.UseVisualStyleBackColor = True
        '
        'opt_Origen_2
        '
        resources.ApplyResources(Me.opt_Origen_2, "opt_Origen_2")
        Me.opt_Origen_2.Name = "opt_Origen_2"
        Me.opt_Origen_2.TabStop = True
        Me.opt_Origen_2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtBuscar_0)
        Me.GroupBox4.Controls.Add(Me.cmdBuscar_0)
        Me.GroupBox4.Controls.Add(Me.lblDatos_0)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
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
        Me.cmdBuscar_0.BackColor = System.Drawing.Color.Transparent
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
        'frmTabla2Capa_2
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
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Vertical
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTabla2Capa_2"
        Me.ShowInTaskbar = False
        Me.panTop.ResumeLayout(False)
        Me.panBotonesTop_1.ResumeLayout(False)
        Me.panBot.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.panCen.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.DataGridView_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.DataGridView_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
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
    Friend WithEvents panRigSup As System.Windows.Forms.Panel
    Friend WithEvents panLefSup As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents opt_Origen_4 As System.Windows.Forms.RadioButton
    Friend WithEvents lblAviso As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents txt_Rotulo_4 As System.Windows.Forms.TextBox
    Public WithEvents lbl_Rotulo_4 As System.Windows.Forms.Label
    Public WithEvents txt_Rotulo_3 As System.Windows.Forms.TextBox
    Public WithEvents lbl_Rotulo_3 As System.Windows.Forms.Label
    Public WithEvents txt_Rotulo_2 As System.Windows.Forms.TextBox
    Public WithEvents lbl_Rotulo_2 As System.Windows.Forms.Label
    Public WithEvents txt_Rotulo_1 As System.Windows.Forms.TextBox
    Public WithEvents lbl_Rotulo_1 As System.Windows.Forms.Label
    Friend WithEvents opt_Origen_1 As System.Windows.Forms.RadioButton
    Friend WithEvents txt_Conexion As System.Windows.Forms.TextBox
    Friend WithEvents opt_Origen_3 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_Origen_2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents txtBuscar_0 As System.Windows.Forms.TextBox
    Public WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Public WithEvents lblDatos_0 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents txt_Select As System.Windows.Forms.TextBox
    Friend WithEvents btnRellena As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Public WithEvents btnConectar As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnEnlaza As System.Windows.Forms.Button
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView_2 As System.Windows.Forms.DataGridView
    Friend WithEvents optPesta_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_1 As System.Windows.Forms.RadioButton

End Class
