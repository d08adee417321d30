Imports System.Windows.Forms
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene

Public Class frmHerraCapaEdiTests
    ' Terminar edición on a changed layer, answered Cancelar in the save prompt: the edit
    ' toolbar stays open and raises no end of editing.
    <Fact>
    Public Sub CancelInTheSavePromptKeepsEditing()
        Dim capa As New clsCapaShape("Pozos", TipoFormas.Puntos, New ArrayList From {New clsCampo("ID", "System.Int32", 11)})
        capa.HayCambios = True
        Dim pulsados As New List(Of Integer)
        Using host As New Form
            Dim frm = funCapas.instanciaFrmHerraCapaEdi(host, capa, 0)
            AddHandler frm.BotonPulsado, Sub(n) pulsados.Add(n)
            frm.Show()
            Application.DoEvents()
            ProyectoTests.Avisos(Sub() frm.cambiaBoton(2), "Cancel")
            Assert.False(frm.IsDisposed)
            Assert.True(frm.Visible)
            Assert.DoesNotContain(2, pulsados)
            capa.HayCambios = False
            frm.Close()
        End Using
    End Sub
End Class
