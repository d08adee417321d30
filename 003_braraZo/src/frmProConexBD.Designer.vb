<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProConexBD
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProConexBD))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.optSegu_2 = New System.Windows.Forms.RadioButton()
        Me.optSegu_1 = New System.Windows.Forms.RadioButton()
        Me.TBpassword_1 = New System.Windows.Forms.TextBox()
        Me.TBusuario_1 = New System.Windows.Forms.TextBox()
        Me.TBbasedatos = New System.Windows.Forms.TextBox()
        Me.TBservidor = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TBpassword_2 = New System.Windows.Forms.TextBox()
        Me.TBusuario_2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdBuscar_0 = New System.Windows.Forms.Button()
        Me.TBficheroMDB = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabPage0 = New System.Windows.Forms.TabPage()
        Me.TBConexion = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.chkDatos_0 = New System.Windows.Forms.CheckBox()
        Me.lblAviso = New System.Windows.Forms.Label()
        Me.cmdAccion = New System.Windows.Forms.Button()
        Me.lblConex = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.bbb = New System.Windows.Forms.Button()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.BAceptar_1 = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage0.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picAceptar.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage0)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.optSegu_2)
        Me.TabPage1.Controls.Add(Me.optSegu_1)
        Me.TabPage1.Controls.Add(Me.TBpassword_1)
        Me.TabPage1.Controls.Add(Me.TBusuario_1)
        Me.TabPage1.Controls.Add(Me.TBbasedatos)
        Me.TabPage1.Controls.Add(Me.TBservidor)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'optSegu_2
        '
        resources.ApplyResources(Me.optSegu_2, "optSegu_2")
        Me.optSegu_2.Checked = True
        Me.optSegu_2.Name = "optSegu_2"
        Me.optSegu_2.TabStop = True
        Me.optSegu_2.UseVisualStyleBackColor = True
        '
        'optSegu_1
        '
        resources.ApplyResources(Me.optSegu_1, "optSegu_1")
        Me.optSegu_1.Name = "optSegu_1"
        Me.optSegu_1.UseVisualStyleBackColor = True
        '
        'TBpassword_1
        '
        resources.ApplyResources(Me.TBpassword_1, "TBpassword_1")
        Me.TBpassword_1.Name = "TBpassword_1"
        '
        'TBusuario_1
        '
        resources.ApplyResources(Me.TBusuario_1, "TBusuario_1")
        Me.TBusuario_1.Name = "TBusuario_1"
        '
        'TBbasedatos
        '
        resources.ApplyResources(Me.TBbasedatos, "TBbasedatos")
        Me.TBbasedatos.Name = "TBbasedatos"
        '
        'TBservidor
        '
        resources.ApplyResources(Me.TBservidor, "TBservidor")
        Me.TBservidor.Name = "TBservidor"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TBpassword_2)
        Me.TabPage2.Controls.Add(Me.TBusuario_2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.cmdBuscar_0)
        Me.TabPage2.Controls.Add(Me.TBficheroMDB)
        Me.TabPage2.Controls.Add(Me.Label10)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TBpassword_2
        '
        resources.ApplyResources(Me.TBpassword_2, "TBpassword_2")
        Me.TBpassword_2.Name = "TBpassword_2"
        '
        'TBusuario_2
        '
        resources.ApplyResources(Me.TBusuario_2, "TBusuario_2")
        Me.TBusuario_2.Name = "TBusuario_2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'cmdBuscar_0
        '
        resources.ApplyResources(Me.cmdBuscar_0, "cmdBuscar_0")
        Me.cmdBuscar_0.Name = "cmdBuscar_0"
        Me.cmdBuscar_0.UseVisualStyleBackColor = True
        '
        'TBficheroMDB
        '
        resources.ApplyResources(Me.TBficheroMDB, "TBficheroMDB")
        Me.TBficheroMDB.Name = "TBficheroMDB"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'TabPage0
        '
        Me.TabPage0.Controls.Add(Me.TBConexion)
        Me.TabPage0.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.TabPage0, "TabPage0")
        Me.TabPage0.Name = "TabPage0"
        Me.TabPage0.UseVisualStyleBackColor = True
        '
        'TBConexion
        '
        resources.ApplyResources(Me.TBConexion, "TBConexion")
        Me.TBConexion.Name = "TBConexion"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = Global.braraZo.My.Resources.Resources.hand_stop
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'chkDatos_0
        '
        resources.ApplyResources(Me.chkDatos_0, "chkDatos_0")
        Me.chkDatos_0.BackColor = System.Drawing.Color.Transparent
        Me.chkDatos_0.Name = "chkDatos_0"
        Me.chkDatos_0.UseVisualStyleBackColor = False
        '
        'lblAviso
        '
        resources.ApplyResources(Me.lblAviso, "lblAviso")
        Me.lblAviso.ForeColor = System.Drawing.Color.DarkRed
        Me.lblAviso.Name = "lblAviso"
        '
        'cmdAccion
        '
        resources.ApplyResources(Me.cmdAccion, "cmdAccion")
        Me.cmdAccion.BackColor = System.Drawing.Color.Transparent
        Me.cmdAccion.BackgroundImage = Global.braraZo.My.Resources.Resources.data_connection
        Me.cmdAccion.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAccion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAccion.Name = "cmdAccion"
        Me.ToolTip1.SetToolTip(Me.cmdAccion, resources.GetString("cmdAccion.ToolTip"))
        Me.cmdAccion.UseVisualStyleBackColor = False
        '
        'lblConex
        '
        resources.ApplyResources(Me.lblConex, "lblConex")
        Me.lblConex.BackColor = System.Drawing.SystemColors.Info
        Me.lblConex.Name = "lblConex"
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
        'frmProConexBD
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.lblConex)
        Me.Controls.Add(Me.cmdAccion)
        Me.Controls.Add(Me.lblAviso)
        Me.Controls.Add(Me.chkDatos_0)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProConexBD"
        Me.ShowInTaskbar = False
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage0.ResumeLayout(False)
        Me.TabPage0.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picAceptar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TBpassword_1 As System.Windows.Forms.TextBox
    Friend WithEvents TBusuario_1 As System.Windows.Forms.TextBox
    Friend WithEvents TBbasedatos As System.Windows.Forms.TextBox
    Friend WithEvents TBservidor As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdBuscar_0 As System.Windows.Forms.Button
    Friend WithEvents TBficheroMDB As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkDatos_0 As System.Windows.Forms.CheckBox
    Friend WithEvents lblAviso As System.Windows.Forms.Label
    Public WithEvents cmdAccion As System.Windows.Forms.Button
    Friend WithEvents lblConex As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents optSegu_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optSegu_1 As System.Windows.Forms.RadioButton
    Friend WithEvents TBpassword_2 As System.Windows.Forms.TextBox
    Friend WithEvents TBusuario_2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabPage0 As TabPage
    Friend WithEvents TBConexion As TextBox
    Friend WithEvents Label3 As Label
End Class
