<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotasPlus
    Inherits ctlFormRelleno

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotasPlus))
        Me.panBarraHerra = New System.Windows.Forms.Panel()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.cmdVolver = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panTexto = New System.Windows.Forms.Panel()
        Me.picFondo = New System.Windows.Forms.Panel()
        Me.CtlRichTextBoxPrint1 = New braraZo.ctlRichTextBoxPrint()
        Me.panBarraHerra.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTexto.SuspendLayout()
        Me.picFondo.SuspendLayout()
        Me.SuspendLayout()
        '
        'panBarraHerra
        '
        Me.panBarraHerra.BackColor = System.Drawing.Color.Transparent
        Me.panBarraHerra.Controls.Add(Me.cmdPrint)
        Me.panBarraHerra.Controls.Add(Me.cmdExport)
        Me.panBarraHerra.Controls.Add(Me.Label1)
        Me.panBarraHerra.Controls.Add(Me.PictureBox1)
        Me.panBarraHerra.Controls.Add(Me.cmdImprimir)
        Me.panBarraHerra.Controls.Add(Me.cmdVolver)
        Me.panBarraHerra.Dock = System.Windows.Forms.DockStyle.Top
        Me.panBarraHerra.Location = New System.Drawing.Point(0, 0)
        Me.panBarraHerra.Name = "panBarraHerra"
        Me.panBarraHerra.Size = New System.Drawing.Size(444, 26)
        Me.panBarraHerra.TabIndex = 1
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdPrint.BackgroundImage = CType(resources.GetObject("cmdPrint.BackgroundImage"), System.Drawing.Image)
        Me.cmdPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdPrint.Location = New System.Drawing.Point(105, 0)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(35, 25)
        Me.cmdPrint.TabIndex = 7
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdExport
        '
        Me.cmdExport.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdExport.BackgroundImage = CType(resources.GetObject("cmdExport.BackgroundImage"), System.Drawing.Image)
        Me.cmdExport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdExport.Location = New System.Drawing.Point(70, 0)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(35, 25)
        Me.cmdExport.TabIndex = 6
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(203, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Label1"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Right
        Me.PictureBox1.Location = New System.Drawing.Point(409, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 26)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'cmdImprimir
        '
        Me.cmdImprimir.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdImprimir.BackgroundImage = CType(resources.GetObject("cmdImprimir.BackgroundImage"), System.Drawing.Image)
        Me.cmdImprimir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdImprimir.Location = New System.Drawing.Point(35, 0)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(35, 25)
        Me.cmdImprimir.TabIndex = 2
        Me.cmdImprimir.UseVisualStyleBackColor = False
        '
        'cmdVolver
        '
        Me.cmdVolver.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdVolver.BackgroundImage = CType(resources.GetObject("cmdVolver.BackgroundImage"), System.Drawing.Image)
        Me.cmdVolver.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdVolver.Location = New System.Drawing.Point(0, 0)
        Me.cmdVolver.Name = "cmdVolver"
        Me.cmdVolver.Size = New System.Drawing.Size(35, 25)
        Me.cmdVolver.TabIndex = 1
        Me.cmdVolver.UseVisualStyleBackColor = False
        '
        'panTexto
        '
        Me.panTexto.BackColor = System.Drawing.Color.Transparent
        Me.panTexto.Controls.Add(Me.CtlRichTextBoxPrint1)
        Me.panTexto.Location = New System.Drawing.Point(0, 0)
        Me.panTexto.Name = "panTexto"
        Me.panTexto.Size = New System.Drawing.Size(250, 125)
        Me.panTexto.TabIndex = 2
        '
        'picFondo
        '
        Me.picFondo.AutoScroll = True
        Me.picFondo.BackColor = System.Drawing.Color.Transparent
        Me.picFondo.Controls.Add(Me.panTexto)
        Me.picFondo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picFondo.Location = New System.Drawing.Point(0, 26)
        Me.picFondo.Name = "picFondo"
        Me.picFondo.Size = New System.Drawing.Size(444, 297)
        Me.picFondo.TabIndex = 3
        '
        'CtlRichTextBoxPrint1
        '
        Me.CtlRichTextBoxPrint1.BackColor = System.Drawing.SystemColors.Info
        Me.CtlRichTextBoxPrint1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CtlRichTextBoxPrint1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlRichTextBoxPrint1.Location = New System.Drawing.Point(0, 0)
        Me.CtlRichTextBoxPrint1.Name = "CtlRichTextBoxPrint1"
        Me.CtlRichTextBoxPrint1.Size = New System.Drawing.Size(250, 125)
        Me.CtlRichTextBoxPrint1.TabIndex = 0
        Me.CtlRichTextBoxPrint1.Text = ""
        '
        'frmNotasPlus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.SystemColors.Info
        Me.BackColor2 = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(444, 323)
        Me.Controls.Add(Me.picFondo)
        Me.Controls.Add(Me.panBarraHerra)
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Ninguno
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNotasPlus"
        Me.panBarraHerra.ResumeLayout(False)
        Me.panBarraHerra.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTexto.ResumeLayout(False)
        Me.picFondo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panBarraHerra As System.Windows.Forms.Panel
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents cmdVolver As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents panTexto As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picFondo As System.Windows.Forms.Panel
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents CtlRichTextBoxPrint1 As braraZo.ctlRichTextBoxPrint
End Class
