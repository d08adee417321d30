<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatosPunto_1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatosPunto_1))
        Me.panTop = New System.Windows.Forms.Panel()
        Me.panBot = New System.Windows.Forms.Panel()
        Me.panLef = New System.Windows.Forms.Panel()
        Me.panRig = New System.Windows.Forms.Panel()
        Me.panCen = New System.Windows.Forms.Panel()
        Me.pan_2 = New System.Windows.Forms.Panel()
        Me.lblTime_2 = New System.Windows.Forms.Label()
        Me.dTime_2 = New System.Windows.Forms.DateTimePicker()
        Me.lblDatos_32 = New System.Windows.Forms.Label()
        Me.txtDatos_32 = New System.Windows.Forms.TextBox()
        Me.lblDatos_31 = New System.Windows.Forms.Label()
        Me.txtDatos_31 = New System.Windows.Forms.TextBox()
        Me.grp_3 = New System.Windows.Forms.GroupBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.chkUsos_5 = New System.Windows.Forms.CheckBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.chkUsos_4 = New System.Windows.Forms.CheckBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkUsos_3 = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkUsos_2 = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkUsos_1 = New System.Windows.Forms.CheckBox()
        Me.grp_2 = New System.Windows.Forms.GroupBox()
        Me.lblDatos_28 = New System.Windows.Forms.Label()
        Me.txtDatos_28 = New System.Windows.Forms.TextBox()
        Me.lblDatos_27 = New System.Windows.Forms.Label()
        Me.txtDatos_27 = New System.Windows.Forms.TextBox()
        Me.lblDatos_26 = New System.Windows.Forms.Label()
        Me.txtDatos_26 = New System.Windows.Forms.TextBox()
        Me.lblDatos_25 = New System.Windows.Forms.Label()
        Me.txtDatos_25 = New System.Windows.Forms.TextBox()
        Me.chkDatos_1 = New System.Windows.Forms.CheckBox()
        Me.lblDatos_30 = New System.Windows.Forms.Label()
        Me.txtDatos_30 = New System.Windows.Forms.TextBox()
        Me.lblDatos_24 = New System.Windows.Forms.Label()
        Me.txtDatos_24 = New System.Windows.Forms.TextBox()
        Me.lblDatos_23 = New System.Windows.Forms.Label()
        Me.txtDatos_23 = New System.Windows.Forms.TextBox()
        Me.lblDatos_22 = New System.Windows.Forms.Label()
        Me.txtDatos_22 = New System.Windows.Forms.TextBox()
        Me.cmbDatos_7 = New System.Windows.Forms.ComboBox()
        Me.lblCombo_7 = New System.Windows.Forms.Label()
        Me.lblDatos_29 = New System.Windows.Forms.Label()
        Me.txtDatos_29 = New System.Windows.Forms.TextBox()
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox()
        Me.lblCombo_1 = New System.Windows.Forms.Label()
        Me.lblRotulo_2 = New System.Windows.Forms.Label()
        Me.txtDatos_10 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.grp_1 = New System.Windows.Forms.GroupBox()
        Me.cmbDatos_6 = New System.Windows.Forms.ComboBox()
        Me.lblCombo_6 = New System.Windows.Forms.Label()
        Me.cmbDatos_5 = New System.Windows.Forms.ComboBox()
        Me.lblCombo_5 = New System.Windows.Forms.Label()
        Me.cmbDatos_4 = New System.Windows.Forms.ComboBox()
        Me.lblCombo_4 = New System.Windows.Forms.Label()
        Me.lblDatos_21 = New System.Windows.Forms.Label()
        Me.txtDatos_21 = New System.Windows.Forms.TextBox()
        Me.lblDatos_20 = New System.Windows.Forms.Label()
        Me.txtDatos_20 = New System.Windows.Forms.TextBox()
        Me.cmbDatos_3 = New System.Windows.Forms.ComboBox()
        Me.lblCombo_3 = New System.Windows.Forms.Label()
        Me.cmbDatos_2 = New System.Windows.Forms.ComboBox()
        Me.lblCombo_2 = New System.Windows.Forms.Label()
        Me.grpCoordena = New System.Windows.Forms.GroupBox()
        Me.txtDatos_14 = New System.Windows.Forms.TextBox()
        Me.lblDatos_14 = New System.Windows.Forms.Label()
        Me.lblUnits_14 = New System.Windows.Forms.Label()
        Me.txtDatos_13 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblGeogra = New System.Windows.Forms.Label()
        Me.txtDatos_12 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDatos_11 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.panCen.SuspendLayout()
        Me.pan_2.SuspendLayout()
        Me.grp_3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.grp_2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grp_1.SuspendLayout()
        Me.grpCoordena.SuspendLayout()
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
        resources.ApplyResources(Me.panBot, "panBot")
        Me.panBot.Name = "panBot"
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
        Me.panCen.Controls.Add(Me.pan_2)
        resources.ApplyResources(Me.panCen, "panCen")
        Me.panCen.Name = "panCen"
        '
        'pan_2
        '
        Me.pan_2.Controls.Add(Me.lblTime_2)
        Me.pan_2.Controls.Add(Me.dTime_2)
        Me.pan_2.Controls.Add(Me.lblDatos_32)
        Me.pan_2.Controls.Add(Me.txtDatos_32)
        Me.pan_2.Controls.Add(Me.lblDatos_31)
        Me.pan_2.Controls.Add(Me.txtDatos_31)
        Me.pan_2.Controls.Add(Me.grp_3)
        Me.pan_2.Controls.Add(Me.grp_2)
        Me.pan_2.Controls.Add(Me.cmbDatos_1)
        Me.pan_2.Controls.Add(Me.lblCombo_1)
        Me.pan_2.Controls.Add(Me.lblRotulo_2)
        Me.pan_2.Controls.Add(Me.txtDatos_10)
        Me.pan_2.Controls.Add(Me.lblRotulo_1)
        Me.pan_2.Controls.Add(Me.Panel1)
        Me.pan_2.Controls.Add(Me.grp_1)
        resources.ApplyResources(Me.pan_2, "pan_2")
        Me.pan_2.Name = "pan_2"
        '
        'lblTime_2
        '
        resources.ApplyResources(Me.lblTime_2, "lblTime_2")
        Me.lblTime_2.BackColor = System.Drawing.Color.Transparent
        Me.lblTime_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTime_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTime_2.Name = "lblTime_2"
        '
        'dTime_2
        '
        resources.ApplyResources(Me.dTime_2, "dTime_2")
        Me.dTime_2.Name = "dTime_2"
        '
        'lblDatos_32
        '
        Me.lblDatos_32.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_32.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_32.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDatos_32, "lblDatos_32")
        Me.lblDatos_32.Name = "lblDatos_32"
        '
        'txtDatos_32
        '
        Me.txtDatos_32.AcceptsReturn = True
        Me.txtDatos_32.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_32.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_32.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_32, "txtDatos_32")
        Me.txtDatos_32.Name = "txtDatos_32"
        '
        'lblDatos_31
        '
        Me.lblDatos_31.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_31.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_31.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDatos_31, "lblDatos_31")
        Me.lblDatos_31.Name = "lblDatos_31"
        '
        'txtDatos_31
        '
        Me.txtDatos_31.AcceptsReturn = True
        Me.txtDatos_31.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_31.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_31.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_31, "txtDatos_31")
        Me.txtDatos_31.Name = "txtDatos_31"
        '
        'grp_3
        '
        Me.grp_3.Controls.Add(Me.Panel7)
        Me.grp_3.Controls.Add(Me.Panel6)
        Me.grp_3.Controls.Add(Me.Panel5)
        Me.grp_3.Controls.Add(Me.Panel4)
        Me.grp_3.Controls.Add(Me.Panel3)
        resources.ApplyResources(Me.grp_3, "grp_3")
        Me.grp_3.Name = "grp_3"
        Me.grp_3.TabStop = False
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.chkUsos_5)
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.Name = "Panel7"
        '
        'chkUsos_5
        '
        resources.ApplyResources(Me.chkUsos_5, "chkUsos_5")
        Me.chkUsos_5.Name = "chkUsos_5"
        Me.chkUsos_5.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.chkUsos_4)
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'chkUsos_4
        '
        resources.ApplyResources(Me.chkUsos_4, "chkUsos_4")
        Me.chkUsos_4.Name = "chkUsos_4"
        Me.chkUsos_4.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.chkUsos_3)
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'chkUsos_3
        '
        resources.ApplyResources(Me.chkUsos_3, "chkUsos_3")
        Me.chkUsos_3.Name = "chkUsos_3"
        Me.chkUsos_3.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkUsos_2)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'chkUsos_2
        '
        resources.ApplyResources(Me.chkUsos_2, "chkUsos_2")
        Me.chkUsos_2.Name = "chkUsos_2"
        Me.chkUsos_2.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkUsos_1)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'chkUsos_1
        '
        resources.ApplyResources(Me.chkUsos_1, "chkUsos_1")
        Me.chkUsos_1.Name = "chkUsos_1"
        Me.chkUsos_1.UseVisualStyleBackColor = True
        '
        'grp_2
        '
        Me.grp_2.Controls.Add(Me.lblDatos_28)
        Me.grp_2.Controls.Add(Me.txtDatos_28)
        Me.grp_2.Controls.Add(Me.lblDatos_27)
        Me.grp_2.Controls.Add(Me.txtDatos_27)
        Me.grp_2.Controls.Add(Me.lblDatos_26)
        Me.grp_2.Controls.Add(Me.txtDatos_26)
        Me.grp_2.Controls.Add(Me.lblDatos_25)
        Me.grp_2.Controls.Add(Me.txtDatos_25)
        Me.grp_2.Controls.Add(Me.chkDatos_1)
        Me.grp_2.Controls.Add(Me.lblDatos_30)
        Me.grp_2.Controls.Add(Me.txtDatos_30)
        Me.grp_2.Controls.Add(Me.lblDatos_24)
        Me.grp_2.Controls.Add(Me.txtDatos_24)
        Me.grp_2.Controls.Add(Me.lblDatos_23)
        Me.grp_2.Controls.Add(Me.txtDatos_23)
        Me.grp_2.Controls.Add(Me.lblDatos_22)
        Me.grp_2.Controls.Add(Me.txtDatos_22)
        Me.grp_2.Controls.Add(Me.cmbDatos_7)
        Me.grp_2.Controls.Add(Me.lblCombo_7)
        Me.grp_2.Controls.Add(Me.lblDatos_29)
        Me.grp_2.Controls.Add(Me.txtDatos_29)
        resources.ApplyResources(Me.grp_2, "grp_2")
        Me.grp_2.Name = "grp_2"
        Me.grp_2.TabStop = False
        '
        'lblDatos_28
        '
        resources.ApplyResources(Me.lblDatos_28, "lblDatos_28")
        Me.lblDatos_28.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_28.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_28.Name = "lblDatos_28"
        '
        'txtDatos_28
        '
        Me.txtDatos_28.AcceptsReturn = True
        Me.txtDatos_28.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_28.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_28, "txtDatos_28")
        Me.txtDatos_28.Name = "txtDatos_28"
        '
        'lblDatos_27
        '
        resources.ApplyResources(Me.lblDatos_27, "lblDatos_27")
        Me.lblDatos_27.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_27.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_27.Name = "lblDatos_27"
        '
        'txtDatos_27
        '
        Me.txtDatos_27.AcceptsReturn = True
        Me.txtDatos_27.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_27.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_27.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_27, "txtDatos_27")
        Me.txtDatos_27.Name = "txtDatos_27"
        '
        'lblDatos_26
        '
        resources.ApplyResources(Me.lblDatos_26, "lblDatos_26")
        Me.lblDatos_26.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_26.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_26.Name = "lblDatos_26"
        '
        'txtDatos_26
        '
        Me.txtDatos_26.AcceptsReturn = True
        Me.txtDatos_26.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_26.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_26, "txtDatos_26")
        Me.txtDatos_26.Name = "txtDatos_26"
        '
        'lblDatos_25
        '
        resources.ApplyResources(Me.lblDatos_25, "lblDatos_25")
        Me.lblDatos_25.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_25.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_25.Name = "lblDatos_25"
        '
        'txtDatos_25
        '
        Me.txtDatos_25.AcceptsReturn = True
        Me.txtDatos_25.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_25.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_25, "txtDatos_25")
        Me.txtDatos_25.Name = "txtDatos_25"
        '
        'chkDatos_1
        '
        resources.ApplyResources(Me.chkDatos_1, "chkDatos_1")
        Me.chkDatos_1.Name = "chkDatos_1"
        Me.chkDatos_1.UseVisualStyleBackColor = True
        '
        'lblDatos_30
        '
        Me.lblDatos_30.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_30.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_30.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDatos_30, "lblDatos_30")
        Me.lblDatos_30.Name = "lblDatos_30"
        '
        'txtDatos_30
        '
        Me.txtDatos_30.AcceptsReturn = True
        Me.txtDatos_30.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_30.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_30.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_30, "txtDatos_30")
        Me.txtDatos_30.Name = "txtDatos_30"
        '
        'lblDatos_24
        '
        resources.ApplyResources(Me.lblDatos_24, "lblDatos_24")
        Me.lblDatos_24.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_24.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_24.Name = "lblDatos_24"
        '
        'txtDatos_24
        '
        Me.txtDatos_24.AcceptsReturn = True
        Me.txtDatos_24.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_24.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_24, "txtDatos_24")
        Me.txtDatos_24.Name = "txtDatos_24"
        '
        'lblDatos_23
        '
        resources.ApplyResources(Me.lblDatos_23, "lblDatos_23")
        Me.lblDatos_23.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_23.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_23.Name = "lblDatos_23"
        '
        'txtDatos_23
        '
        Me.txtDatos_23.AcceptsReturn = True
        Me.txtDatos_23.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_23.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_23, "txtDatos_23")
        Me.txtDatos_23.Name = "txtDatos_23"
        '
        'lblDatos_22
        '
        resources.ApplyResources(Me.lblDatos_22, "lblDatos_22")
        Me.lblDatos_22.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_22.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_22.Name = "lblDatos_22"
        '
        'txtDatos_22
        '
        Me.txtDatos_22.AcceptsReturn = True
        Me.txtDatos_22.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_22.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_22, "txtDatos_22")
        Me.txtDatos_22.Name = "txtDatos_22"
        '
        'cmbDatos_7
        '
        Me.cmbDatos_7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbDatos_7, "cmbDatos_7")
        Me.cmbDatos_7.Name = "cmbDatos_7"
        '
        'lblCombo_7
        '
        resources.ApplyResources(Me.lblCombo_7, "lblCombo_7")
        Me.lblCombo_7.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_7.ForeColor = System.Drawing.Color.Black
        Me.lblCombo_7.Name = "lblCombo_7"
        '
        'lblDatos_29
        '
        Me.lblDatos_29.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_29.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_29.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDatos_29, "lblDatos_29")
        Me.lblDatos_29.Name = "lblDatos_29"
        '
        'txtDatos_29
        '
        Me.txtDatos_29.AcceptsReturn = True
        Me.txtDatos_29.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_29.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_29.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_29, "txtDatos_29")
        Me.txtDatos_29.Name = "txtDatos_29"
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbDatos_1, "cmbDatos_1")
        Me.cmbDatos_1.Name = "cmbDatos_1"
        '
        'lblCombo_1
        '
        resources.ApplyResources(Me.lblCombo_1, "lblCombo_1")
        Me.lblCombo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_1.ForeColor = System.Drawing.Color.Black
        Me.lblCombo_1.Name = "lblCombo_1"
        '
        'lblRotulo_2
        '
        Me.lblRotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_2, "lblRotulo_2")
        Me.lblRotulo_2.Name = "lblRotulo_2"
        '
        'txtDatos_10
        '
        Me.txtDatos_10.AcceptsReturn = True
        Me.txtDatos_10.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_10.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_10, "txtDatos_10")
        Me.txtDatos_10.Name = "txtDatos_10"
        '
        'lblRotulo_1
        '
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtDatos_3)
        Me.Panel1.Controls.Add(Me.txtDatos_2)
        Me.Panel1.Controls.Add(Me.txtDatos_1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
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
        'txtDatos_1
        '
        Me.txtDatos_1.AcceptsReturn = True
        Me.txtDatos_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_1, "txtDatos_1")
        Me.txtDatos_1.Name = "txtDatos_1"
        '
        'grp_1
        '
        Me.grp_1.Controls.Add(Me.cmbDatos_6)
        Me.grp_1.Controls.Add(Me.lblCombo_6)
        Me.grp_1.Controls.Add(Me.cmbDatos_5)
        Me.grp_1.Controls.Add(Me.lblCombo_5)
        Me.grp_1.Controls.Add(Me.cmbDatos_4)
        Me.grp_1.Controls.Add(Me.lblCombo_4)
        Me.grp_1.Controls.Add(Me.lblDatos_21)
        Me.grp_1.Controls.Add(Me.txtDatos_21)
        Me.grp_1.Controls.Add(Me.lblDatos_20)
        Me.grp_1.Controls.Add(Me.txtDatos_20)
        Me.grp_1.Controls.Add(Me.cmbDatos_3)
        Me.grp_1.Controls.Add(Me.lblCombo_3)
        Me.grp_1.Controls.Add(Me.cmbDatos_2)
        Me.grp_1.Controls.Add(Me.lblCombo_2)
        Me.grp_1.Controls.Add(Me.grpCoordena)
        resources.ApplyResources(Me.grp_1, "grp_1")
        Me.grp_1.Name = "grp_1"
        Me.grp_1.TabStop = False
        '
        'cmbDatos_6
        '
        Me.cmbDatos_6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbDatos_6, "cmbDatos_6")
        Me.cmbDatos_6.Name = "cmbDatos_6"
        '
        'lblCombo_6
        '
        resources.ApplyResources(Me.lblCombo_6, "lblCombo_6")
        Me.lblCombo_6.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_6.ForeColor = System.Drawing.Color.Black
        Me.lblCombo_6.Name = "lblCombo_6"
        '
        'cmbDatos_5
        '
        Me.cmbDatos_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbDatos_5, "cmbDatos_5")
        Me.cmbDatos_5.Name = "cmbDatos_5"
        '
        'lblCombo_5
        '
        resources.ApplyResources(Me.lblCombo_5, "lblCombo_5")
        Me.lblCombo_5.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_5.ForeColor = System.Drawing.Color.Black
        Me.lblCombo_5.Name = "lblCombo_5"
        '
        'cmbDatos_4
        '
        Me.cmbDatos_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbDatos_4, "cmbDatos_4")
        Me.cmbDatos_4.Name = "cmbDatos_4"
        '
        'lblCombo_4
        '
        resources.ApplyResources(Me.lblCombo_4, "lblCombo_4")
        Me.lblCombo_4.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_4.ForeColor = System.Drawing.Color.Black
        Me.lblCombo_4.Name = "lblCombo_4"
        '
        'lblDatos_21
        '
        Me.lblDatos_21.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_21.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_21.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDatos_21, "lblDatos_21")
        Me.lblDatos_21.Name = "lblDatos_21"
        '
        'txtDatos_21
        '
        Me.txtDatos_21.AcceptsReturn = True
        Me.txtDatos_21.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_21.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_21, "txtDatos_21")
        Me.txtDatos_21.Name = "txtDatos_21"
        '
        'lblDatos_20
        '
        Me.lblDatos_20.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_20.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_20.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblDatos_20, "lblDatos_20")
        Me.lblDatos_20.Name = "lblDatos_20"
        '
        'txtDatos_20
        '
        Me.txtDatos_20.AcceptsReturn = True
        Me.txtDatos_20.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDatos_20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_20.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_20, "txtDatos_20")
        Me.txtDatos_20.Name = "txtDatos_20"
        '
        'cmbDatos_3
        '
        Me.cmbDatos_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbDatos_3, "cmbDatos_3")
        Me.cmbDatos_3.Name = "cmbDatos_3"
        '
        'lblCombo_3
        '
        resources.ApplyResources(Me.lblCombo_3, "lblCombo_3")
        Me.lblCombo_3.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_3.ForeColor = System.Drawing.Color.Black
        Me.lblCombo_3.Name = "lblCombo_3"
        '
        'cmbDatos_2
        '
        Me.cmbDatos_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbDatos_2, "cmbDatos_2")
        Me.cmbDatos_2.Name = "cmbDatos_2"
        '
        'lblCombo_2
        '
        resources.ApplyResources(Me.lblCombo_2, "lblCombo_2")
        Me.lblCombo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblCombo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCombo_2.ForeColor = System.Drawing.Color.Black
        Me.lblCombo_2.Name = "lblCombo_2"
        '
        'grpCoordena
        '
        Me.grpCoordena.BackColor = System.Drawing.Color.Transparent
        Me.grpCoordena.Controls.Add(Me.txtDatos_14)
        Me.grpCoordena.Controls.Add(Me.lblDatos_14)
        Me.grpCoordena.Controls.Add(Me.lblUnits_14)
        Me.grpCoordena.Controls.Add(Me.txtDatos_13)
        Me.grpCoordena.Controls.Add(Me.Label5)
        Me.grpCoordena.Controls.Add(Me.lblGeogra)
        Me.grpCoordena.Controls.Add(Me.txtDatos_12)
        Me.grpCoordena.Controls.Add(Me.Label2)
        Me.grpCoordena.Controls.Add(Me.txtDatos_11)
        Me.grpCoordena.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.grpCoordena, "grpCoordena")
        Me.grpCoordena.Name = "grpCoordena"
        Me.grpCoordena.TabStop = False
        '
        'txtDatos_14
        '
        Me.txtDatos_14.AcceptsReturn = True
        Me.txtDatos_14.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_14.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_14, "txtDatos_14")
        Me.txtDatos_14.Name = "txtDatos_14"
        '
        'lblDatos_14
        '
        resources.ApplyResources(Me.lblDatos_14, "lblDatos_14")
        Me.lblDatos_14.BackColor = System.Drawing.Color.Transparent
        Me.lblDatos_14.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatos_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDatos_14.Name = "lblDatos_14"
        '
        'lblUnits_14
        '
        resources.ApplyResources(Me.lblUnits_14, "lblUnits_14")
        Me.lblUnits_14.BackColor = System.Drawing.Color.Transparent
        Me.lblUnits_14.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnits_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnits_14.Name = "lblUnits_14"
        '
        'txtDatos_13
        '
        Me.txtDatos_13.AcceptsReturn = True
        Me.txtDatos_13.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_13.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_13, "txtDatos_13")
        Me.txtDatos_13.Name = "txtDatos_13"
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
        Me.lblGeogra.BackColor = System.Drawing.SystemColors.Info
        Me.lblGeogra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblGeogra, "lblGeogra")
        Me.lblGeogra.Name = "lblGeogra"
        '
        'txtDatos_12
        '
        Me.txtDatos_12.AcceptsReturn = True
        Me.txtDatos_12.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_12.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_12, "txtDatos_12")
        Me.txtDatos_12.Name = "txtDatos_12"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'txtDatos_11
        '
        Me.txtDatos_11.AcceptsReturn = True
        Me.txtDatos_11.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_11.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_11, "txtDatos_11")
        Me.txtDatos_11.Name = "txtDatos_11"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Name = "Label4"
        '
        'frmDatosPunto_1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackColor1 = System.Drawing.Color.Transparent
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Controls.Add(Me.panCen)
        Me.Controls.Add(Me.panRig)
        Me.Controls.Add(Me.panLef)
        Me.Controls.Add(Me.panBot)
        Me.Controls.Add(Me.panTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatosPunto_1"
        Me.ShowInTaskbar = False
        Me.panCen.ResumeLayout(False)
        Me.pan_2.ResumeLayout(False)
        Me.pan_2.PerformLayout()
        Me.grp_3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.grp_2.ResumeLayout(False)
        Me.grp_2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grp_1.ResumeLayout(False)
        Me.grp_1.PerformLayout()
        Me.grpCoordena.ResumeLayout(False)
        Me.grpCoordena.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
    Friend WithEvents pan_2 As System.Windows.Forms.Panel
    Friend WithEvents grp_1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbDatos_3 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_3 As System.Windows.Forms.Label
    Friend WithEvents cmbDatos_2 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_2 As System.Windows.Forms.Label
    Friend WithEvents grpCoordena As System.Windows.Forms.GroupBox
    Public WithEvents txtDatos_14 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_14 As System.Windows.Forms.Label
    Public WithEvents lblUnits_14 As System.Windows.Forms.Label
    Public WithEvents txtDatos_13 As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblGeogra As System.Windows.Forms.Label
    Public WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents lblDatos_21 As System.Windows.Forms.Label
    Public WithEvents txtDatos_21 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_20 As System.Windows.Forms.Label
    Public WithEvents txtDatos_20 As System.Windows.Forms.TextBox
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_1 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Public WithEvents txtDatos_10 As System.Windows.Forms.TextBox
    Friend WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbDatos_5 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_5 As System.Windows.Forms.Label
    Friend WithEvents cmbDatos_4 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_4 As System.Windows.Forms.Label
    Friend WithEvents cmbDatos_6 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_6 As System.Windows.Forms.Label
    Friend WithEvents grp_2 As System.Windows.Forms.GroupBox
    Public WithEvents lblDatos_29 As System.Windows.Forms.Label
    Public WithEvents txtDatos_29 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_23 As System.Windows.Forms.Label
    Public WithEvents txtDatos_23 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_22 As System.Windows.Forms.Label
    Public WithEvents txtDatos_22 As System.Windows.Forms.TextBox
    Friend WithEvents cmbDatos_7 As System.Windows.Forms.ComboBox
    Public WithEvents lblCombo_7 As System.Windows.Forms.Label
    Public WithEvents lblDatos_24 As System.Windows.Forms.Label
    Public WithEvents txtDatos_24 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_30 As System.Windows.Forms.Label
    Public WithEvents txtDatos_30 As System.Windows.Forms.TextBox
    Friend WithEvents grp_3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents chkUsos_5 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents chkUsos_4 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents chkUsos_3 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkUsos_2 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkUsos_1 As System.Windows.Forms.CheckBox
    Public WithEvents lblTime_2 As System.Windows.Forms.Label
    Friend WithEvents dTime_2 As System.Windows.Forms.DateTimePicker
    Public WithEvents lblDatos_32 As System.Windows.Forms.Label
    Public WithEvents txtDatos_32 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_31 As System.Windows.Forms.Label
    Public WithEvents txtDatos_31 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_28 As System.Windows.Forms.Label
    Public WithEvents txtDatos_28 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_27 As System.Windows.Forms.Label
    Public WithEvents txtDatos_27 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_26 As System.Windows.Forms.Label
    Public WithEvents txtDatos_26 As System.Windows.Forms.TextBox
    Public WithEvents lblDatos_25 As System.Windows.Forms.Label
    Public WithEvents txtDatos_25 As System.Windows.Forms.TextBox
    Friend WithEvents chkDatos_1 As System.Windows.Forms.CheckBox
End Class
