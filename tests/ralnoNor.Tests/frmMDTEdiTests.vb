Imports System.Reflection
Imports System.Windows.Forms
Imports funGene
Imports ralnoNor

''' <summary>
''' Drives the MDT editor form the way a user would, through protected event methods, and then reads
''' the edited grid back directly.
''' </summary>
Public Class frmMDTEdiTests

    ' A cell double-clicked, "-612.5" typed key by key, Enter and "Grabar": the grid keeps the
    ' elevation with its sign and decimals.
    <Fact>
    Public Sub EditaUnaCotaConSignoYDecimales()
        Dim m As New brimeTec.clsMallaSingle(1000, 1000, 2000, 2000, 25, 25, -9999, False)
        m.iniMatriz(600)
        Using f As New frmMDTEdi(m)
            f.Show()
            Application.DoEvents()
            Dim fl = BindingFlags.NonPublic Or BindingFlags.Instance
            ' OnMouseDoubleClick is protected, so it is called by reflection to raise the label's
            ' double-click.
            GetType(Control).GetMethod("OnMouseDoubleClick", fl).Invoke(f.lblDato_0101, {New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0)})
            Dim t = f.txtDatos_1
            t.Text = ""
            For Each c In "-612.5"
                Dim e As New KeyPressEventArgs(c)
                GetType(Control).GetMethod("OnKeyPress", fl).Invoke(t, {e})
                ' A key the form leaves unhandled is appended by hand, as a real TextBox would do;
                ' a rejected "-" or "." would lose the sign or decimals.
                If Not e.Handled Then t.Text &= e.KeyChar : t.SelectionStart = t.Text.Length
            Next
            ' Enter is sent before "Grabar" so the typed text reaches the cell.
            GetType(Control).GetMethod("OnKeyDown", fl).Invoke(t, {New KeyEventArgs(Keys.Enter)})
            f.cmdGrabar.PerformClick()
            Assert.Equal(-612.5F, m.aMatriz(m.numFila(1000), m.numColu(1000)))
        End Using
    End Sub
End Class
