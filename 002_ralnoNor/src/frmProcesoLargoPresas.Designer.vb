<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcesoLargoPresas
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProcesoLargoPresas))
        Me.BAceptar_0 = New System.Windows.Forms.Button()
        Me.barProg1 = New braraZo.ctlXpProgressBar()
        Me.lblRotulo = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'BAceptar_0
        '
        Me.BAceptar_0.BackColor = System.Drawing.Color.Transparent
        Me.BAceptar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAceptar_0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BAceptar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAceptar_0.Location = New System.Drawing.Point(169, 125)
        Me.BAceptar_0.Name = "BAceptar_0"
        Me.BAceptar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAceptar_0.Size = New System.Drawing.Size(90, 24)
        Me.BAceptar_0.TabIndex = 3
        Me.BAceptar_0.Text = "&Cancelar"
        Me.BAceptar_0.UseVisualStyleBackColor = False
        '
        'barProg1
        '
        Me.barProg1.BackColor = System.Drawing.SystemColors.Desktop
        Me.barProg1.ColorBackGround = System.Drawing.Color.LightSeaGreen
        Me.barProg1.ColorBarBorder = System.Drawing.Color.LightSeaGreen
        Me.barProg1.ColorBarCenter = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.barProg1.ColorText = System.Drawing.Color.LightYellow
        Me.barProg1.DegradadoCentral = True
        Me.barProg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barProg1.GradientStyle = funGDI.funRelleno.tipoGradiente.Vertical
        Me.barProg1.Location = New System.Drawing.Point(0, 93)
        Me.barProg1.Name = "barProg1"
        Me.barProg1.Position = 50
        Me.barProg1.PositionMax = 100
        Me.barProg1.PositionMin = 0
        Me.barProg1.Size = New System.Drawing.Size(390, 23)
        Me.barProg1.SteepDistance = CType(1, Byte)
        Me.barProg1.SteepWidth = CType(5, Byte)
        Me.barProg1.TabIndex = 0
        Me.barProg1.Text = "50 %"
        Me.barProg1.TextShadow = True
        Me.barProg1.TextShadowAlpha = CType(150, Byte)
        '
        'lblRotulo
        '
        Me.lblRotulo.BackColor = System.Drawing.Color.Transparent
        Me.lblRotulo.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRotulo.ForeColor = System.Drawing.Color.DarkRed
        Me.lblRotulo.Location = New System.Drawing.Point(0, 71)
        Me.lblRotulo.Name = "lblRotulo"
        Me.lblRotulo.Size = New System.Drawing.Size(390, 19)
        Me.lblRotulo.TabIndex = 4
        Me.lblRotulo.Text = "Puedes tomarte un cafe..."
        Me.lblRotulo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Timer1
        '
        '
        'frmProcesoLargoPresas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 161)
        Me.Controls.Add(Me.lblRotulo)
        Me.Controls.Add(Me.BAceptar_0)
        Me.Controls.Add(Me.barProg1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProcesoLargoPresas"
        Me.Text = "frmProcesoLargoPresas"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents barProg1 As braraZo.ctlXpProgressBar
    Friend WithEvents lblRotulo As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
