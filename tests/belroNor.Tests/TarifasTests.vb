Imports System.Windows.Forms
Imports belroNor

Public Class TarifasTests
    ' Another row picked in the tariffs editor's list shows that tariff's data (its detail grid
    ' had been styled before its columns were rebuilt).
    <Fact>
    Public Sub TarifasPersoOtraFilaMuestraSuTarifa()
        Dim tars As New clsTarifas With {.Año = 2023}
        cargaValoresDefecto(tars)
        Dim sDir = IO.Path.Combine(IO.Path.GetTempPath(), "belroNorTar" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(sDir)
        Dim antes = IO.Directory.GetCurrentDirectory(), cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        IO.Directory.SetCurrentDirectory(sDir)
        Assert.True(tars.ficheroEscribe(New funGene.clsArchivo("tarifas." & funDeclara.APLI_IXSAVEL_TARI_EXT)))
        Dim errores As New List(Of String)
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(o, e) errores.Add(e.Exception.Message)
        AddHandler Application.ThreadException, anota
        Try
            Using f = frmTarifasPerso.Instance(tars)
                f.Show()
                Application.DoEvents()
                Dim grid = CType(GetType(frmTarifasPerso).GetProperty("DataGridView_1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), DataGridView)
                grid.CurrentCell = grid.Rows(2).Cells(1)
                Application.DoEvents()
                Assert.Empty(errores)
                Assert.Equal(tars.LasTarifas(2).Nombre, CType(GetType(frmTarifasPerso).GetProperty("txtDatos_2", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), TextBox).Text)
            End Using
        Finally
            RemoveHandler Application.ThreadException, anota
            IO.Directory.SetCurrentDirectory(antes)
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub
End Class
