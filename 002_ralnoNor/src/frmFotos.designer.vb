<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFotos
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        ' The full-size photos go with the form, so their files are not kept open.
        If disposing AndAlso misFotos IsNot Nothing Then
            For Each laFoto As Image In misFotos
                laFoto.Dispose()
            Next
        End If
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFotos))
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me.picFotos = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'VScroll1
        '
        Me.VScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.VScroll1.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScroll1.Location = New System.Drawing.Point(327, 0)
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(17, 525)
        Me.VScroll1.TabIndex = 0
        '
        'picFotos
        '
        Me.picFotos.BackColor = System.Drawing.SystemColors.Control
        Me.picFotos.Cursor = System.Windows.Forms.Cursors.Default
        Me.picFotos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picFotos.Location = New System.Drawing.Point(119, 87)
        Me.picFotos.Name = "picFotos"
        Me.picFotos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picFotos.Size = New System.Drawing.Size(167, 155)
        Me.picFotos.TabIndex = 9
        Me.picFotos.TabStop = True
        '
        'frmFotos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 525)
        Me.Controls.Add(Me.picFotos)
        Me.Controls.Add(Me.VScroll1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFotos"
        Me.Text = "Fotos de la presa seleccionada"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Public WithEvents picFotos As System.Windows.Forms.Panel
End Class
