Imports System.Drawing.Printing

' _________________________________________________________________
' Vista previa de impresión con botones para configurar la página,
' aceptar (DialogResult.OK) y cancelar. La configuración de página
' elegida queda en miPageSettings.
' _________________________________________________________________
Public Class ctlVistaPrevia
    Inherits System.Windows.Forms.PrintPreviewDialog

    ''' <summary>
    ''' Holds the settings given to the constructor; they are copied into Document at load, and
    ''' miPageSettings returns them only while there is no Document.
    ''' </summary>
    Private _pageSettings As PageSettings
    ''' <summary>
    ''' When True, Aceptar prints the document before closing.
    ''' </summary>
    Private bImprimir As Boolean
    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to the bar's buttons.
    ''' </summary>
    Private WithEvents barra As ToolStrip
    Private WithEvents btnAceptar As ToolStripButton
    Private WithEvents btnPagina As ToolStripButton
    Private WithEvents btnCancelar As ToolStripButton

    Public Sub New()
        ' No initial settings, and Aceptar closes without printing.
        Me.New(Nothing, False)
    End Sub

    ''' <param name="laPagina">Configuración de página con que se abre (Nothing: la del documento)</param>
    ''' <param name="bImprimeAlAceptar">Si es cierto, al aceptar imprime el documento antes de cerrar</param>
    Public Sub New(ByVal laPagina As PageSettings, ByVal bImprimeAlAceptar As Boolean)
        MyBase.New()
        _pageSettings = laPagina
        bImprimir = bImprimeAlAceptar
        ' Docked at the bottom and added to the dialog's own controls, so the buttons sit under
        ' the preview.
        barra = New ToolStrip With {.Dock = DockStyle.Bottom, .GripStyle = ToolStripGripStyle.Hidden}
        btnAceptar = New ToolStripButton("Aceptar")
        btnPagina = New ToolStripButton("Configurar página")
        btnCancelar = New ToolStripButton("Cancelar")
        barra.Items.AddRange(New ToolStripItem() {btnAceptar, btnPagina, btnCancelar})
        Me.Controls.Add(barra)
        Me.Text = "Vista previa"
    End Sub

    ''' <summary>Configuración de página actual (la del documento si lo hay).</summary>
    Public ReadOnly Property miPageSettings As PageSettings
        Get
            ' Once a Document is set, this reflects its live settings, including any change made
            ' through Configurar página.
            If Me.Document IsNot Nothing Then Return Me.Document.DefaultPageSettings
            Return _pageSettings
        End Get
    End Property

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' This is done at load rather than in the constructor because Document is normally
        ' assigned after construction. The clone keeps the caller's PageSettings object from being
        ' changed by this dialog.
        If _pageSettings IsNot Nothing AndAlso Me.Document IsNot Nothing Then
            Me.Document.DefaultPageSettings = CType(_pageSettings.Clone, PageSettings)
        End If
        ' The base load runs after the settings are in place.
        MyBase.OnLoad(e)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        ' If Print throws, the lines below are not reached and the dialog stays open.
        If bImprimir AndAlso Me.Document IsNot Nothing Then Me.Document.Print()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnPagina_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPagina.Click
        ' Without a document there are no page settings to edit.
        If Me.Document Is Nothing Then Return
        Using dlg As New PageSetupDialog
            ' The dialog edits a clone, so cancelling it leaves the document's settings untouched.
            dlg.PageSettings = CType(Me.Document.DefaultPageSettings.Clone, PageSettings)
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                Me.Document.DefaultPageSettings = dlg.PageSettings
                ' Regenerates the preview pages with the new paper size and margins.
                Me.PrintPreviewControl.InvalidatePreview()
            End If
        End Using
    End Sub

End Class
