Imports System.Reflection
Imports System.Windows.Forms
Imports funTrasero

Public Class ProRepreSerieTests
    ' A size pasted with letters after the number ("12 px") keeps its number when the box is left.
    <Fact>
    Public Sub ElGrosorPegadoConLetrasTomaSuNumero()
        Dim sale = GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using f As New frmProRepreSerie(Nothing, New clsRepresentaSerie(FormsOpenTests.SerieMensual())) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            Dim txt = FormsOpenTests.Busca(Of TextBox)(f, "TextBox1")
            txt.Text = "12 px"
            sale.Invoke(txt, {EventArgs.Empty})
            FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").PerformClick()
            Assert.Equal(12, CInt(f.MiSerie.Grosor))
        End Using
    End Sub
End Class
