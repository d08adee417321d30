Imports System.Reflection
Imports System.Windows.Forms
Imports funCroquis

Public Class AnularSelTests
    ' Three rings, a click on ring 2 and Aceptar: the form answers OK and only ring 2 is marked in
    ' the group it hands back.
    <Fact>
    Public Sub AceptarDevuelveElAnilloPulsado()
        Dim grupo As New vAnulares With {.nDesde = 10, .nHasta = 35, .nNumAnu = 3, .aAnu = New List(Of vAnular) From {
            New vAnular With {.nDimExt = 160}, New vAnular With {.nDimExt = 240}, New vAnular With {.nDimExt = 320}}}
        Using f = frmAnularSel.Instance(New List(Of vAnulares) From {grupo}, 0, 3)
            f.Show()
            Application.DoEvents()
            Dim anillo = f.Controls.Find("misPic_2", True)(0)
            GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(anillo, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            f.btnAceptar_1.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal({False, True, False}, f.GrupoAnular.aAnu.Select(Function(a) a.bFlag).ToArray())
        End Using
    End Sub

    ' A click on ring 2 and then Cancelar: the form answers Cancel and the rings the caller handed
    ' in keep their flags.
    <Fact>
    Public Sub CancelarDejaLosAnillosDelLlamador()
        Dim grupo As New vAnulares With {.nDesde = 10, .nHasta = 35, .nNumAnu = 3, .aAnu = New List(Of vAnular) From {
            New vAnular With {.nDimExt = 160}, New vAnular With {.nDimExt = 240}, New vAnular With {.nDimExt = 320}}}
        Using f = frmAnularSel.Instance(New List(Of vAnulares) From {grupo}, 0, 3)
            f.Show()
            Application.DoEvents()
            Dim anillo = f.Controls.Find("misPic_2", True)(0)
            GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(anillo, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            f.btnAceptar_0.PerformClick()
            Assert.Equal(DialogResult.Cancel, f.DialogResult)
            Assert.Equal({False, False, False}, grupo.aAnu.Select(Function(a) a.bFlag).ToArray())
        End Using
    End Sub
End Class
