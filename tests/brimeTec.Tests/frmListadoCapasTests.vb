Imports System.IO
Imports System.Windows.Forms
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene

Public Class frmListadoCapasTests
    ' Borrar on the last of three layers of a project's catalogue, answered Yes: two rows stay
    ' and the new last one is selected.
    <Fact>
    Public Sub DeletingTheLastLayerSelectsTheNewLastRow()
        ' Each of the three layers is written by CapaPozos into its own folder (capa1, capa2,
        ' capa3), so the three copies of the wells layer do not land in one folder.
        Dim sDir = ProyectoTests.DirNuevo()
        Dim lista As New clsListadoCapas
        For k = 1 To 3
            Dim f = ProyectoTests.CapaPozos(Directory.CreateDirectory(Path.Combine(sDir, "capa" & k)).FullName)
            lista.addCapa(New clsInfoCapa(New clsCapaShape(New clsArchivo(f.NombreCompleto, "", "", ""))))
        Next
        ' The catalogue goes under the name funInfoMeta.sArchivoListaCapas in the project folder,
        ' the folder that frmListadoCapas is then given as sDir.
        Dim sLista = Path.Combine(sDir, funInfoMeta.sArchivoListaCapas)
        File.WriteAllText(sLista, "")
        lista.Archivo.NombreCompleto = sLista
        Assert.True(lista.guardar())
        Dim fallos As New List(Of String)
        ' Exceptions thrown in the form's event handlers reach Application.ThreadException and not
        ' the test, so they are collected here and checked empty at the end.
        Dim alFallar As Threading.ThreadExceptionEventHandler = Sub(s, ev) fallos.Add(ev.Exception.ToString)
        AddHandler Application.ThreadException, alFallar
        Using frm As New frmListadoCapas(0, sDir)
            Dim grid = CType(frm.Controls.Find("DataGridView_1", True)(0), DataGridView)
            AddHandler frm.Shown, Sub()
                                      ' Row index 2 is the third and last layer, made current
                                      ' before Borrar so it is the row deleted; hiding the form
                                      ' then lets ShowDialog return.
                                      grid.CurrentCell = grid.Rows(2).Cells(2)
                                      CType(frm.Controls.Find("btnGestion_3", True)(0), Button).PerformClick()
                                      frm.Hide()
                                  End Sub
            ProyectoTests.Avisos(Sub() frm.ShowDialog(), "Yes")
            Assert.Equal(2, grid.Rows.Count)
            Assert.Equal(1, grid.CurrentCell.RowIndex)
        End Using
        RemoveHandler Application.ThreadException, alFallar
        Assert.Empty(fallos)
    End Sub
End Class
