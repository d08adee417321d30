Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotas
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotas))
        Me.panBarraHerra = New System.Windows.Forms.Panel()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.cmdVolver = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panIzda = New System.Windows.Forms.Panel()
        Me.CtlRichTextBoxPrint1 = New braraZo.ctlRichTextBoxPrint()
        Me.panBarraHerra.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panBarraHerra
        '
        Me.panBarraHerra.BackColor = System.Drawing.Color.Transparent
        Me.panBarraHerra.Controls.Add(Me.cmdPrint)
        Me.panBarraHerra.Controls.Add(Me.PictureBox1)
        Me.panBarraHerra.Controls.Add(Me.cmdImprimir)
        Me.panBarraHerra.Controls.Add(Me.cmdVolver)
        Me.panBarraHerra.Dock = System.Windows.Forms.DockStyle.Top
        Me.panBarraHerra.Location = New System.Drawing.Point(0, 0)
        Me.panBarraHerra.Name = "panBarraHerra"
        Me.panBarraHerra.Size = New System.Drawing.Size(419, 32)
        Me.panBarraHerra.TabIndex = 1
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdPrint.BackgroundImage = CType(resources.GetObject("cmdPrint.BackgroundImage"), System.Drawing.Image)
        Me.cmdPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdPrint.Location = New System.Drawing.Point(130, 0)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(65, 32)
        Me.cmdPrint.Text = "Imprimir"
        Me.cmdPrint.TabIndex = 8
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Right
        Me.PictureBox1.Location = New System.Drawing.Point(384, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 32)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'cmdImprimir
        '
        Me.cmdImprimir.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdImprimir.BackgroundImage = CType(resources.GetObject("cmdImprimir.BackgroundImage"), System.Drawing.Image)
        Me.cmdImprimir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdImprimir.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmdImprimir.Location = New System.Drawing.Point(35, 0)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(65, 32)
        Me.cmdImprimir.Text = "Copiar"
        Me.cmdImprimir.TabIndex = 2
        Me.cmdImprimir.UseVisualStyleBackColor = False
        '
        'cmdVolver
        '
        Me.cmdVolver.BackColor = System.Drawing.Color.PaleTurquoise
        Me.cmdVolver.BackgroundImage = CType(resources.GetObject("cmdVolver.BackgroundImage"), System.Drawing.Image)
        Me.cmdVolver.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdVolver.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmdVolver.Location = New System.Drawing.Point(0, 0)
        Me.cmdVolver.Name = "cmdVolver"
        Me.cmdVolver.Size = New System.Drawing.Size(65, 32)
        Me.cmdVolver.Text = "Cerrar"
        Me.cmdVolver.TabIndex = 1
        Me.cmdVolver.UseVisualStyleBackColor = False
        '
        'panIzda
        '
        Me.panIzda.BackColor = System.Drawing.Color.Beige
        Me.panIzda.Dock = System.Windows.Forms.DockStyle.Left
        Me.panIzda.Location = New System.Drawing.Point(0, 32)
        Me.panIzda.Name = "panIzda"
        Me.panIzda.Size = New System.Drawing.Size(10, 200)
        Me.panIzda.TabIndex = 2
        '
        'CtlRichTextBoxPrint1
        '
        Me.CtlRichTextBoxPrint1.BackColor = System.Drawing.Color.Beige
        Me.CtlRichTextBoxPrint1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CtlRichTextBoxPrint1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlRichTextBoxPrint1.Location = New System.Drawing.Point(10, 32)
        Me.CtlRichTextBoxPrint1.Name = "CtlRichTextBoxPrint1"
        Me.CtlRichTextBoxPrint1.Size = New System.Drawing.Size(409, 200)
        Me.CtlRichTextBoxPrint1.TabIndex = 3
        Me.CtlRichTextBoxPrint1.Text = ""
        '
        'frmNotas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor1 = System.Drawing.Color.AntiqueWhite
        Me.BackColor2 = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(419, 232)
        Me.Controls.Add(Me.CtlRichTextBoxPrint1)
        Me.Controls.Add(Me.panIzda)
        Me.Controls.Add(Me.panBarraHerra)
        Me.Gradiente = funGDI.funRelleno.tipoGradiente.Horizontal
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNotas"
        Me.panBarraHerra.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panBarraHerra As System.Windows.Forms.Panel
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents cmdVolver As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents panIzda As System.Windows.Forms.Panel
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents CtlRichTextBoxPrint1 As braraZo.ctlRichTextBoxPrint
End Class
