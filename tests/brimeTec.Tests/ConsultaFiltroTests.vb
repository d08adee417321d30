Imports System.Reflection
Imports System.Windows.Forms
Imports brimeTec
Imports brimeTec.funCapas

Public Class ConsultaFiltroTests
    ' A filter built only by double-clicking a field of the wells layer can be accepted.
    <Fact>
    Public Sub FilterBuiltByDoubleClickCanBeAccepted()
        ' A project made from the test assembly, one view item and the wells layer give the form
        ' an active layer to query.
        Dim proyecto As New clsProyectoMisSapos(GetType(ConsultaFiltroTests).Assembly)
        Dim vista As New clsVista(proyecto)
        proyecto.nuevoItem(vista, "Pozos", True, 0, 0, 400, 300)
        Assert.True(vista.AddCapa(TipoCapa.tipoShape, ProyectoTests.CapaPozos(ProyectoTests.DirNuevo())))
        Using frm As New frmConsulta_2(vista.capaActiva, 1)
            frm.Show()
            Application.DoEvents()
            Dim campos = CType(frm.Controls.Find("ListBox1", True)(0), ListBox)
            ' Selects the field by its name, "ID", as listed for the wells layer.
            campos.SelectedItem = "ID"
            ' OnMouseDoubleClick is protected, so it is reached by reflection, on the fields list
            ' that has the selection.
            GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(campos, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
            Assert.Contains("ID", frm.TextoFiltro)
            ' The filter built this way must leave Aceptar enabled.
            Assert.True(frm.Controls.Find("btnAceptar_1", True)(0).Enabled)
        End Using
    End Sub
End Class
