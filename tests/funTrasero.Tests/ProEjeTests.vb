Imports System.Reflection
Imports System.Windows.Forms
Imports funTrasero

Public Class ProEjeTests
    ' An axis's Mínimo and Máximo, typed key by key into the dialog that a graph's axis opens, take a minus and
    ' decimals: -0,5 to 2,5 fixed is the range the axis gets on Aceptar.
    <Fact>
    Public Sub LosExtremosDelEjeAdmitenDecimalesYNegativos()
        Dim eje As New clsEje With {.Nombre = "H/H0", .ZoomMin = 0, .ZoomMax = 1}
        Dim teclea = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim sale = GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using f As New frmProEje(eje) With {.ShowInTaskbar = False}
            f.Show() : Application.DoEvents()
            FormsOpenTests.Busca(Of CheckBox)(f, "chkDatos_1").Checked = True
            For Each par In {({"txtDatos_1", "-0,5"}), ({"txtDatos_2", "2,5"})}
                Dim txt = FormsOpenTests.Busca(Of TextBox)(f, par(0))
                txt.Text = ""
                For Each c In par(1)
                    Dim e As New KeyPressEventArgs(c)
                    txt.SelectionStart = txt.Text.Length
                    teclea.Invoke(txt, {e})
                    If Not e.Handled Then txt.Text &= e.KeyChar
                Next
                sale.Invoke(txt, {EventArgs.Empty})
            Next
            FormsOpenTests.Busca(Of Button)(f, "BAceptar_1").PerformClick()
        End Using
        Assert.Equal({-0.5F, 2.5F}, {eje.ZoomMin, eje.ZoomMax})
    End Sub
End Class
