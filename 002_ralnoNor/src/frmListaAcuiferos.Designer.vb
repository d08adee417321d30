<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaAcuiferos
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaAcuiferos))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ListBox1 = New System.Windows.Forms.CheckedListBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnSel_0 = New System.Windows.Forms.Button
        Me.btnSel_1 = New System.Windows.Forms.Button
        Me.picAceptar = New System.Windows.Forms.Panel
        Me.bbb = New System.Windows.Forms.Button
        Me.BAceptar_0 = New System.Windows.Forms.Button
        Me.BAceptar_1 = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.picAceptar.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.ListBox1)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(290, 227)
        Me.Panel1.TabIndex = 56
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ListBox1.CheckOnClick = True
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(0, 0)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(290, 199)
        Me.ListBox1.TabIndex = 55
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.btnSel_0)
        Me.Panel2.Controls.Add(Me.btnSel_1)
        Me.Panel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel2.Location = New System.Drawing.Point(0, 199)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel2.Size = New System.Drawing.Size(290, 28)
        Me.Panel2.TabIndex = 54
        Me.Panel2.TabStop = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Enabled = False
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(140, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(6, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.TabStop = False
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnSel_0
        '
        Me.btnSel_0.BackColor = System.Drawing.Color.Transparent
        Me.btnSel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSel_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSel_0.ForeColor = System.Drawing.Color.MediumBlue
        Me.btnSel_0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSel_0.Location = New System.Drawing.Point(146, 0)
        Me.btnSel_0.Name = "btnSel_0"
        Me.btnSel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSel_0.Size = New System.Drawing.Size(140, 24)
        Me.btnSel_0.TabIndex = 2
        Me.btnSel_0.Text = "Anular Selección"
        Me.btnSel_0.UseVisualStyleBackColor = False
        '
        'btnSel_1
        '
        Me.btnSel_1.BackColor = System.Drawing.Color.Transparent
        Me.btnSel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSel_1.ForeColor = System.Drawing.Color.MediumBlue
        Me.btnSel_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSel_1.Location = New System.Drawing.Point(0, 0)
        Me.btnSel_1.Name = "btnSel_1"
        Me.btnSel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSel_1.Size = New System.Drawing.Size(140, 24)
        Me.btnSel_1.TabIndex = 1
        Me.btnSel_1.Text = "Seleccionar Todo"
        Me.btnSel_1.UseVisualStyleBackColor = False
        '
        'picAceptar
        '
        Me.picAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picAceptar.BackColor = System.Drawing.Color.Transparent
        Me.picAceptar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picAceptar.Controls.Add(Me.bbb)
        Me.picAceptar.Controls.Add(Me.BAceptar_0)
        Me.picAceptar.Controls.Add(Me.BAceptar_1)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picAceptar.Location = New System.Drawing.Point(50, 238)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(190, 28)
        Me.picAceptar.TabIndex = 55
        Me.picAceptar.TabStop = True
        '
        'bbb
        '
        Me.bbb.BackColor = System.Drawing.Color.Transparent
        Me.bbb.Cursor = System.Windows.Forms.Cursors.Default
        Me.bbb.Enabled = False
        Me.bbb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bbb.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bbb.Location = New System.Drawing.Point(90, 0)
        Me.bbb.Name = "bbb"
        Me.bbb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bbb.Size = New System.Drawing.Size(6, 24)
        Me.bbb.TabIndex = 3
        Me.bbb.TabStop = False
        Me.bbb.UseVisualStyleBackColor = False
        '
        'BAceptar_0
        '
        Me.BAceptar_0.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BAceptar_0.Location = New System.Drawing.Point(96, 0)
        Me.BAceptar_0.Name = "BAceptar_0"
        Me.BAceptar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAceptar_0.Size = New System.Drawing.Size(90, 24)
        Me.BAceptar_0.TabIndex = 2
        Me.BAceptar_0.Text = "&Cancelar"
        Me.BAceptar_0.UseVisualStyleBackColor = False
        '
        'BAceptar_1
        '
        Me.BAceptar_1.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BAceptar_1.Location = New System.Drawing.Point(0, 0)
        Me.BAceptar_1.Name = "BAceptar_1"
        Me.BAceptar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAceptar_1.Size = New System.Drawing.Size(90, 24)
        Me.BAceptar_1.TabIndex = 1
        Me.BAceptar_1.Text = "&Aceptar"
        Me.BAceptar_1.UseVisualStyleBackColor = False
        '
        'frmCreaEvol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(290, 273)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.picAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreaEvol"
        Me.ShowInTaskbar = False
        Me.Text = "Genera evolución temporal de Reservas"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.picAceptar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListBox1 As System.Windows.Forms.CheckedListBox
    Public WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents btnSel_0 As System.Windows.Forms.Button
    Public WithEvents btnSel_1 As System.Windows.Forms.Button
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
End Class
