Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports funSLUG
Imports funSLUG.funDeclara

''' <summary>
''' Issue 25: the interpretation panel's decimal fields, typed into as the user types.
''' </summary>
Public Class Issue25Tests

    <Fact>
    Public Sub Interpretacion_B_y_Le_admiten_decimales()
        Dim declara = GetType(SLUG.frmSlug).Assembly.GetType("SLUG.funDeclara")
        declara.GetField("fIni").SetValue(Nothing, #1/1/1950#)
        declara.GetField("fFin").SetValue(Nothing, Today.AddYears(1))
        Dim papa As New Form With {.IsMdiContainer = True}
        papa.Show()
        Dim tipo = GetType(SLUG.frmSlug).Assembly.GetType("SLUG.frmDatosInterpreta")
        Dim f = CType(Activator.CreateInstance(tipo, papa, 5, New Point(0, 0)), Form)
        f.Show()
        CType(f, funGene.funDeclara.IFormuChild).meteDatos(New clsProyectoSlugTest(GetType(SLUG.frmSlug).Assembly))
        Dim teclea = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim coma = ChrW(funGene.funValidaTeclas.SeparadorDecimal())
        For Each nombre In {"txtDatos_6", "txtDatos_7"}
            ' 0,1 typed key by key into the empty field: each key the filter lets pass is written.
            Dim txt = CType(f.Controls.Find(nombre, True)(0), TextBox)
            txt.Text = ""
            For Each c In "0,1"
                Dim e As New KeyPressEventArgs(c)
                txt.SelectionStart = txt.Text.Length
                teclea.Invoke(txt, {e})
                If Not e.Handled Then txt.Text &= e.KeyChar
            Next
            Assert.Equal("0" & coma & "1", txt.Text)
        Next
        papa.Dispose()
    End Sub

End Class
