<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBarraProgreso
    Inherits braraZo.ctlFormRelleno

    'Descartar reemplazos de formularios para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBarraProgreso))
        Me.lblAviso = New System.Windows.Forms.Label()
        Me.CtlXpProgressBar1 = New braraZo.ctlXpProgressBar()
        Me.picAceptar = New System.Windows.Forms.Panel()
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.picAceptar.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAviso
        '
        Me.lblAviso.BackColor = System.Drawing.Color.Transparent
        Me.lblAviso.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAviso.Location = New System.Drawing.Point(0, 0)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(292, 40)
        Me.lblAviso.TabIndex = 2
        Me.lblAviso.Text = "Proceso en curso..."
        Me.lblAviso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CtlXpProgressBar1
        '
        Me.CtlXpProgressBar1.ColorBackGround = System.Drawing.Color.White
        Me.CtlXpProgressBar1.ColorBarBorder = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.CtlXpProgressBar1.ColorBarCenter = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.CtlXpProgressBar1.ColorText = System.Drawing.Color.Black
        Me.CtlXpProgressBar1.DegradadoCentral = False
        Me.CtlXpProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CtlXpProgressBar1.Location = New System.Drawing.Point(0, 40)
        Me.CtlXpProgressBar1.Name = "CtlXpProgressBar1"
        Me.CtlXpProgressBar1.Position = 50
        Me.CtlXpProgressBar1.PositionMax = 100
        Me.CtlXpProgressBar1.PositionMin = 0
        Me.CtlXpProgressBar1.Size = New System.Drawing.Size(292, 22)
        Me.CtlXpProgressBar1.SteepDistance = 2
        Me.CtlXpProgressBar1.SteepWidth = 6
        Me.CtlXpProgressBar1.TabIndex = 3
        Me.CtlXpProgressBar1.TextShadow = True
        Me.CtlXpProgressBar1.TextShadowAlpha = 150
        '
        'picAceptar
        '
        Me.picAceptar.BackColor = System.Drawing.Color.Transparent
        Me.picAceptar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picAceptar.Controls.Add(Me.BAceptar_0)
        Me.picAceptar.Cursor = System.Windows.Forms.Cursors.Default
        Me.picAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picAceptar.Location = New System.Drawing.Point(96, 70)
        Me.picAceptar.Name = "picAceptar"
        Me.picAceptar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picAceptar.Size = New System.Drawing.Size(100, 28)
        Me.picAceptar.TabIndex = 33
        Me.picAceptar.TabStop = True
        '
        'BAceptar_0
        '
        Me.BAceptar_0.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAceptar_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BAceptar_0.Location = New System.Drawing.Point(0, 0)
        Me.BAceptar_0.Name = "BAceptar_0"
        Me.BAceptar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAceptar_0.Size = New System.Drawing.Size(96, 24)
        Me.BAceptar_0.TabIndex = 2
        Me.BAceptar_0.Text = "&Cancelar"
        Me.BAceptar_0.UseVisualStyleBackColor = False
        '
        'frmBarraProgreso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(292, 104)
        Me.Controls.Add(Me.picAceptar)
        Me.Controls.Add(Me.CtlXpProgressBar1)
        Me.Controls.Add(Me.lblAviso)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBarraProgreso"
        Me.ShowInTaskbar = False
        Me.Text = "Barra de Progreso"
        Me.picAceptar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAviso As System.Windows.Forms.Label
    Friend WithEvents CtlXpProgressBar1 As ctlXpProgressBar
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
