''' <summary>
''' About window: program name, version and a close button. Opened modal by
''' funPropis.muestraAcercaDe; bIni tells a start-up showing, which closes by itself after a few
''' seconds.
''' </summary>
Public Class frmAcercaDe
    Inherits System.Windows.Forms.Form

    Private WithEvents btnCerrar As New Button
    Private WithEvents tmrCierre As New Timer

    Public Sub New(ByVal bIni As Boolean)
        Dim lblNombre As New Label
        Me.Text = funSLUG.funDeclara.APLI_SLUG_ROTU_ACERCA
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(320, 120)
        lblNombre.Text = funDeclara.sNombreApli & "  " & Application.ProductVersion
        lblNombre.SetBounds(12, 20, 296, 40)
        btnCerrar.Text = funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
        btnCerrar.SetBounds(120, 76, 80, 26)
        btnCerrar.DialogResult = DialogResult.OK
        Me.Controls.Add(lblNombre)
        Me.Controls.Add(btnCerrar)
        Me.AcceptButton = btnCerrar
        tmrCierre.Interval = 3000
        tmrCierre.Enabled = bIni
    End Sub

    Private Sub tmrCierre_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrCierre.Tick
        tmrCierre.Enabled = False
        Me.Close()
    End Sub
End Class
