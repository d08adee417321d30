<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatosInterpreta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatosInterpreta))
        Me.panTitulo = New System.Windows.Forms.Panel()
        Me.lblIndice_7 = New System.Windows.Forms.Label()
        Me.lblIndice_6 = New System.Windows.Forms.Label()
        Me.lblIndice_5 = New System.Windows.Forms.Label()
        Me.lblIndice_4 = New System.Windows.Forms.Label()
        Me.lblIndice_3 = New System.Windows.Forms.Label()
        Me.lblIndice_2 = New System.Windows.Forms.Label()
        Me.lblIndice_1 = New System.Windows.Forms.Label()
        Me.grpDatos = New System.Windows.Forms.GroupBox()
        Me.grp_3 = New System.Windows.Forms.GroupBox()
        Me.btn_2 = New System.Windows.Forms.Button()
        Me.chkDatos_3 = New System.Windows.Forms.CheckBox()
        Me.txtDatos_8 = New System.Windows.Forms.TextBox()
        Me.panFormu_4 = New System.Windows.Forms.Panel()
        Me.panFormu_1 = New System.Windows.Forms.Panel()
        Me.btn_1 = New System.Windows.Forms.Button()
        Me.cmbDatos_2 = New System.Windows.Forms.ComboBox()
        Me.chkDatos_2 = New System.Windows.Forms.CheckBox()
        Me.chkDatos_1 = New System.Windows.Forms.CheckBox()
        Me.txtDatos_4 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_4 = New System.Windows.Forms.Label()
        Me.lblRotulo_5 = New System.Windows.Forms.Label()
        Me.panFormu_2 = New System.Windows.Forms.Panel()
        Me.panFormu_3 = New System.Windows.Forms.Panel()
        Me.grp_2 = New System.Windows.Forms.GroupBox()
        Me.lblInfo_7 = New System.Windows.Forms.Label()
        Me.lblUnis_7 = New System.Windows.Forms.Label()
        Me.txtDatos_6 = New System.Windows.Forms.TextBox()
        Me.chkCandado_4 = New System.Windows.Forms.CheckBox()
        Me.lblRotulo_6 = New System.Windows.Forms.Label()
        Me.chkCandado_3 = New System.Windows.Forms.CheckBox()
        Me.txtDatos_3 = New System.Windows.Forms.TextBox()
        Me.lblUnis_2 = New System.Windows.Forms.Label()
        Me.lblRotulo_3 = New System.Windows.Forms.Label()
        Me.txtDatos_7 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_7 = New System.Windows.Forms.Label()
        Me.grp_1 = New System.Windows.Forms.GroupBox()
        Me.txtDatos_2 = New System.Windows.Forms.TextBox()
        Me.txtDatos_1 = New System.Windows.Forms.TextBox()
        Me.chkCandado_2 = New System.Windows.Forms.CheckBox()
        Me.lblRotulo_2 = New System.Windows.Forms.Label()
        Me.chkCandado_1 = New System.Windows.Forms.CheckBox()
        Me.lblUnis_ = New System.Windows.Forms.Label()
        Me.lblRotulo_1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbDatos_1 = New System.Windows.Forms.ComboBox()
        Me.chkDatos_4 = New System.Windows.Forms.CheckBox()
        Me.txtDatos_10 = New System.Windows.Forms.TextBox()
        Me.lblRotulo_13 = New System.Windows.Forms.Label()
        Me.lblRotulo_10 = New System.Windows.Forms.Label()
        Me.lblRotulo_12 = New System.Windows.Forms.Label()
        Me.txtDatos_12 = New System.Windows.Forms.TextBox()
        Me.panBordeI = New System.Windows.Forms.Panel()
        Me.panTitulo.SuspendLayout()
        Me.grpDatos.SuspendLayout()
        Me.grp_3.SuspendLayout()
        Me.grp_2.SuspendLayout()
        Me.grp_1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitulo
        '
        Me.panTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panTitulo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panTitulo.Controls.Add(Me.lblIndice_7)
        Me.panTitulo.Controls.Add(Me.lblIndice_6)
        Me.panTitulo.Controls.Add(Me.lblIndice_5)
        Me.panTitulo.Controls.Add(Me.lblIndice_4)
        Me.panTitulo.Controls.Add(Me.lblIndice_3)
        Me.panTitulo.Controls.Add(Me.lblIndice_2)
        Me.panTitulo.Controls.Add(Me.lblIndice_1)
        resources.ApplyResources(Me.panTitulo, "panTitulo")
        Me.panTitulo.Name = "panTitulo"
        '
        'lblIndice_7
        '
        resources.ApplyResources(Me.lblIndice_7, "lblIndice_7")
        Me.lblIndice_7.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_7.ForeColor = System.Drawing.Color.Blue
        Me.lblIndice_7.Name = "lblIndice_7"
        '
        'lblIndice_6
        '
        resources.ApplyResources(Me.lblIndice_6, "lblIndice_6")
        Me.lblIndice_6.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_6.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_6.Name = "lblIndice_6"
        '
        'lblIndice_5
        '
        resources.ApplyResources(Me.lblIndice_5, "lblIndice_5")
        Me.lblIndice_5.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_5.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_5.Name = "lblIndice_5"
        '
        'lblIndice_4
        '
        resources.ApplyResources(Me.lblIndice_4, "lblIndice_4")
        Me.lblIndice_4.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_4.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_4.Name = "lblIndice_4"
        '
        'lblIndice_3
        '
        resources.ApplyResources(Me.lblIndice_3, "lblIndice_3")
        Me.lblIndice_3.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_3.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_3.Name = "lblIndice_3"
        '
        'lblIndice_2
        '
        resources.ApplyResources(Me.lblIndice_2, "lblIndice_2")
        Me.lblIndice_2.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_2.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_2.Name = "lblIndice_2"
        '
        'lblIndice_1
        '
        resources.ApplyResources(Me.lblIndice_1, "lblIndice_1")
        Me.lblIndice_1.BackColor = System.Drawing.Color.Transparent
        Me.lblIndice_1.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIndice_1.Name = "lblIndice_1"
        '
        'grpDatos
        '
        Me.grpDatos.BackColor = System.Drawing.Color.Transparent
        Me.grpDatos.Controls.Add(Me.grp_3)
        Me.grpDatos.Controls.Add(Me.grp_2)
        Me.grpDatos.Controls.Add(Me.grp_1)
        Me.grpDatos.Controls.Add(Me.Panel1)
        Me.grpDatos.Controls.Add(Me.lblRotulo_12)
        Me.grpDatos.Controls.Add(Me.txtDatos_12)
        resources.ApplyResources(Me.grpDatos, "grpDatos")
        Me.grpDatos.Name = "grpDatos"
        Me.grpDatos.TabStop = False
        '
        'grp_3
        '
        Me.grp_3.BackColor = System.Drawing.Color.Transparent
        Me.grp_3.Controls.Add(Me.btn_2)
        Me.grp_3.Controls.Add(Me.chkDatos_3)
        Me.grp_3.Controls.Add(Me.txtDatos_8)
        Me.grp_3.Controls.Add(Me.panFormu_4)
        Me.grp_3.Controls.Add(Me.panFormu_1)
        Me.grp_3.Controls.Add(Me.btn_1)
        Me.grp_3.Controls.Add(Me.cmbDatos_2)
        Me.grp_3.Controls.Add(Me.chkDatos_2)
        Me.grp_3.Controls.Add(Me.chkDatos_1)
        Me.grp_3.Controls.Add(Me.txtDatos_4)
        Me.grp_3.Controls.Add(Me.lblRotulo_4)
        Me.grp_3.Controls.Add(Me.lblRotulo_5)
        Me.grp_3.Controls.Add(Me.panFormu_2)
        Me.grp_3.Controls.Add(Me.panFormu_3)
        resources.ApplyResources(Me.grp_3, "grp_3")
        Me.grp_3.Name = "grp_3"
        Me.grp_3.TabStop = False
        '
        'btn_2
        '
        Me.btn_2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btn_2, "btn_2")
        Me.btn_2.Name = "btn_2"
        Me.btn_2.UseVisualStyleBackColor = False
        '
        'chkDatos_3
        '
        resources.ApplyResources(Me.chkDatos_3, "chkDatos_3")
        Me.chkDatos_3.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDatos_3.Name = "chkDatos_3"
        Me.chkDatos_3.UseVisualStyleBackColor = False
        '
        'txtDatos_8
        '
        Me.txtDatos_8.AcceptsReturn = True
        Me.txtDatos_8.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatos_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatos_8.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.txtDatos_8, "txtDatos_8")
        Me.txtDatos_8.Name = "txtDatos_8"
        '
        'panFormu_4
        '
        Me.panFormu_4.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.panFormu_4, "panFormu_4")
        Me.panFormu_4.Name = "panFormu_4"
        '
        'panFormu_1
        '
        Me.panFormu_1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.panFormu_1, "panFormu_1")
        Me.panFormu_1.Name = "panFormu_1"
        '
        'btn_1
        '
        Me.btn_1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btn_1, "btn_1")
        Me.btn_1.Name = "btn_1"
        Me.btn_1.UseVisualStyleBackColor = False
        '
        'cmbDatos_2
        '
        Me.cmbDatos_2.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDatos_2, "cmbDatos_2")
        Me.cmbDatos_2.Name = "cmbDatos_2"
        '
        'chkDatos_2
        '
        resources.ApplyResources(Me.chkDatos_2, "chkDatos_2")
        Me.chkDatos_2.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDatos_2.Name = "chkDatos_2"
        Me.chkDatos_2.UseVisualStyleBackColor = False
        '
        'chkDatos_1
        '
        resources.ApplyResources(Me.chkDatos_1, "chkDatos_1")
        Me.chkDatos_1.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDatos_1.Name = "chkDatos_1"
        Me.chkDatos_1.UseVisualStyleBackColor = False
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
        'lblRotulo_4
        '
        resources.ApplyResources(Me.lblRotulo_4, "lblRotulo_4")
        Me.lblRotulo_4.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_4.Name = "lblRotulo_4"
        '
        'lblRotulo_5
        '
        Me.lblRotulo_5.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_5.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblRotulo_5, "lblRotulo_5")
        Me.lblRotulo_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRotulo_5.Name = "lblRotulo_5"
        '
        'panFormu_2
        '
        Me.panFormu_2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.panFormu_2, "panFormu_2")
        Me.panFormu_2.Name = "panFormu_2"
        '
        'panFormu_3
        '
        Me.panFormu_3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.panFormu_3, "panFormu_3")
        Me.panFormu_3.Name = "panFormu_3"
        '
        'grp_2
        '
        Me.grp_2.BackColor = System.Drawing.Color.Transparent
        Me.grp_2.Controls.Add(Me.lblInfo_7)
        Me.grp_2.Controls.Add(Me.lblUnis_7)
        Me.grp_2.Controls.Add(Me.txtDatos_6)
        Me.grp_2.Controls.Add(Me.chkCandado_4)
        Me.grp_2.Controls.Add(Me.lblRotulo_6)
        Me.grp_2.Controls.Add(Me.chkCandado_3)
        Me.grp_2.Controls.Add(Me.txtDatos_3)
        Me.grp_2.Controls.Add(Me.lblUnis_2)
        Me.grp_2.Controls.Add(Me.lblRotulo_3)
        Me.grp_2.Controls.Add(Me.txtDatos_7)
        Me.grp_2.Controls.Add(Me.lblRotulo_7)
        resources.ApplyResources(Me.grp_2, "grp_2")
        Me.grp_2.Name = "grp_2"
        Me.grp_2.TabStop = False
        '
        'lblInfo_7
        '
        resources.ApplyResources(Me.lblInfo_7, "lblInfo_7")
        Me.lblInfo_7.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInfo_7.ForeColor = System.Drawing.Color.Black
        Me.lblInfo_7.Name = "lblInfo_7"
        '
        'lblUnis_7
        '
        resources.ApplyResources(Me.lblUnis_7, "lblUnis_7")
        Me.lblUnis_7.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnis_7.Name = "lblUnis_7"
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
        'chkCandado_4
        '
        resources.ApplyResources(Me.chkCandado_4, "chkCandado_4")
        Me.chkCandado_4.BackColor = System.Drawing.Color.Transparent
        Me.chkCandado_4.BackgroundImage = My.Resources.Resources.lock_open
        Me.chkCandado_4.Name = "chkCandado_4"
        Me.chkCandado_4.UseVisualStyleBackColor = False
        '
        'lblRotulo_6
        '
        resources.ApplyResources(Me.lblRotulo_6, "lblRotulo_6")
        Me.lblRotulo_6.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblRotulo_6.Name = "lblRotulo_6"
        '
        'chkCandado_3
        '
        resources.ApplyResources(Me.chkCandado_3, "chkCandado_3")
        Me.chkCandado_3.BackColor = System.Drawing.Color.Transparent
        Me.chkCandado_3.BackgroundImage = My.Resources.Resources.lock_open
        Me.chkCandado_3.Name = "chkCandado_3"
        Me.chkCandado_3.UseVisualStyleBackColor = False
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
        'lblUnis_2
        '
        resources.ApplyResources(Me.lblUnis_2, "lblUnis_2")
        Me.lblUnis_2.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnis_2.Name = "lblUnis_2"
        '
        'lblRotulo_3
        '
        resources.ApplyResources(Me.lblRotulo_3, "lblRotulo_3")
        Me.lblRotulo_3.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblRotulo_3.Name = "lblRotulo_3"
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
        'lblRotulo_7
        '
        resources.ApplyResources(Me.lblRotulo_7, "lblRotulo_7")
        Me.lblRotulo_7.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblRotulo_7.Name = "lblRotulo_7"
        '
        'grp_1
        '
        Me.grp_1.BackColor = System.Drawing.Color.Transparent
        Me.grp_1.Controls.Add(Me.txtDatos_2)
        Me.grp_1.Controls.Add(Me.txtDatos_1)
        Me.grp_1.Controls.Add(Me.chkCandado_2)
        Me.grp_1.Controls.Add(Me.lblRotulo_2)
        Me.grp_1.Controls.Add(Me.chkCandado_1)
        Me.grp_1.Controls.Add(Me.lblUnis_)
        Me.grp_1.Controls.Add(Me.lblRotulo_1)
        resources.ApplyResources(Me.grp_1, "grp_1")
        Me.grp_1.Name = "grp_1"
        Me.grp_1.TabStop = False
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
        'chkCandado_2
        '
        resources.ApplyResources(Me.chkCandado_2, "chkCandado_2")
        Me.chkCandado_2.BackColor = System.Drawing.Color.Transparent
        Me.chkCandado_2.BackgroundImage = My.Resources.Resources.lock_open
        Me.chkCandado_2.Name = "chkCandado_2"
        Me.chkCandado_2.UseVisualStyleBackColor = False
        '
        'lblRotulo_2
        '
        resources.ApplyResources(Me.lblRotulo_2, "lblRotulo_2")
        Me.lblRotulo_2.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblRotulo_2.Name = "lblRotulo_2"
        '
        'chkCandado_1
        '
        resources.ApplyResources(Me.chkCandado_1, "chkCandado_1")
        Me.chkCandado_1.BackColor = System.Drawing.Color.Transparent
        Me.chkCandado_1.BackgroundImage = My.Resources.Resources.lock_open
        Me.chkCandado_1.Name = "chkCandado_1"
        Me.chkCandado_1.UseVisualStyleBackColor = False
        '
        'lblUnis_
        '
        resources.ApplyResources(Me.lblUnis_, "lblUnis_")
        Me.lblUnis_.BackColor = System.Drawing.Color.Transparent
        Me.lblUnis_.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnis_.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnis_.Name = "lblUnis_"
        '
        'lblRotulo_1
        '
        resources.ApplyResources(Me.lblRotulo_1, "lblRotulo_1")
        Me.lblRotulo_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblRotulo_1.Name = "lblRotulo_1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmbDatos_1)
        Me.Panel1.Controls.Add(Me.chkDatos_4)
        Me.Panel1.Controls.Add(Me.txtDatos_10)
        Me.Panel1.Controls.Add(Me.lblRotulo_13)
        Me.Panel1.Controls.Add(Me.lblRotulo_10)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'cmbDatos_1
        '
        Me.cmbDatos_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDatos_1.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDatos_1, "cmbDatos_1")
        Me.cmbDatos_1.Name = "cmbDatos_1"
        '
        'chkDatos_4
        '
        resources.ApplyResources(Me.chkDatos_4, "chkDatos_4")
        Me.chkDatos_4.Checked = True
        Me.chkDatos_4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDatos_4.Name = "chkDatos_4"
        Me.chkDatos_4.UseVisualStyleBackColor = True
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
        'lblRotulo_13
        '
        Me.lblRotulo_13.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_13.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_13.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_13, "lblRotulo_13")
        Me.lblRotulo_13.Name = "lblRotulo_13"
        '
        'lblRotulo_10
        '
        Me.lblRotulo_10.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_10.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_10, "lblRotulo_10")
        Me.lblRotulo_10.Name = "lblRotulo_10"
        '
        'lblRotulo_12
        '
        Me.lblRotulo_12.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRotulo_12.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblRotulo_12, "lblRotulo_12")
        Me.lblRotulo_12.Name = "lblRotulo_12"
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
        'panBordeI
        '
        Me.panBordeI.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.panBordeI, "panBordeI")
        Me.panBordeI.Name = "panBordeI"
        '
        'frmDatosInterpreta
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.AliceBlue
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.Controls.Add(Me.panBordeI)
        Me.Controls.Add(Me.grpDatos)
        Me.Controls.Add(Me.panTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.MaximizeBox = False
        Me.Name = "frmDatosInterpreta"
        Me.panTitulo.ResumeLayout(False)
        Me.panTitulo.PerformLayout()
        Me.grpDatos.ResumeLayout(False)
        Me.grpDatos.PerformLayout()
        Me.grp_3.ResumeLayout(False)
        Me.grp_3.PerformLayout()
        Me.grp_2.ResumeLayout(False)
        Me.grp_2.PerformLayout()
        Me.grp_1.ResumeLayout(False)
        Me.grp_1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTitulo As System.Windows.Forms.Panel
    Friend WithEvents lblIndice_7 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_6 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_5 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_4 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_3 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_2 As System.Windows.Forms.Label
    Friend WithEvents lblIndice_1 As System.Windows.Forms.Label
    Friend WithEvents grpDatos As System.Windows.Forms.GroupBox
    Public WithEvents lblRotulo_12 As System.Windows.Forms.Label
    Public WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_10 As System.Windows.Forms.Label
    Public WithEvents txtDatos_10 As System.Windows.Forms.TextBox
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
    Public WithEvents lblRotulo_13 As System.Windows.Forms.Label
    Friend WithEvents grp_1 As System.Windows.Forms.GroupBox
    Public WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents chkCandado_2 As System.Windows.Forms.CheckBox
    Public WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Friend WithEvents chkCandado_1 As System.Windows.Forms.CheckBox
    Public WithEvents lblUnis_ As System.Windows.Forms.Label
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grp_2 As System.Windows.Forms.GroupBox
    Public WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Public WithEvents lblUnis_2 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_3 As System.Windows.Forms.Label
    Friend WithEvents grp_3 As System.Windows.Forms.GroupBox
    Public WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_4 As System.Windows.Forms.Label
    Public WithEvents lblRotulo_5 As System.Windows.Forms.Label
    Friend WithEvents cmbDatos_2 As System.Windows.Forms.ComboBox
    Friend WithEvents chkDatos_2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDatos_1 As System.Windows.Forms.CheckBox
    Friend WithEvents btn_1 As System.Windows.Forms.Button
    Public WithEvents txtDatos_6 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_6 As System.Windows.Forms.Label
    Friend WithEvents chkCandado_4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCandado_3 As System.Windows.Forms.CheckBox
    Friend WithEvents panFormu_3 As System.Windows.Forms.Panel
    Friend WithEvents panFormu_2 As System.Windows.Forms.Panel
    Friend WithEvents panFormu_1 As System.Windows.Forms.Panel
    Friend WithEvents panBordeI As System.Windows.Forms.Panel
    Friend WithEvents panFormu_4 As System.Windows.Forms.Panel
    Public WithEvents lblUnis_7 As System.Windows.Forms.Label
    Public WithEvents txtDatos_7 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_7 As System.Windows.Forms.Label
    Public WithEvents lblInfo_7 As System.Windows.Forms.Label
    Public WithEvents txtDatos_8 As System.Windows.Forms.TextBox
    Friend WithEvents chkDatos_3 As System.Windows.Forms.CheckBox
    Friend WithEvents btn_2 As System.Windows.Forms.Button
    Friend WithEvents chkDatos_4 As System.Windows.Forms.CheckBox
End Class
