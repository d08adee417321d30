Imports System.Windows.Forms
Imports belroNor

Public Class TarifasTests
    ' A tariffs file of 2023 written in a new folder under es-ES, opened in the editor as its
    ' callers open it; the editor's errors are handed to the test with the form.
    Friend Shared Sub ConEditorDeTarifas(ByVal prueba As Action(Of frmTarifasPerso, clsTarifas, List(Of String)))
        Dim tars As New clsTarifas With {.Año = 2023}
        cargaValoresDefecto(tars)
        Dim sDir = IO.Path.Combine(IO.Path.GetTempPath(), "belroNorTar" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(sDir)
        Dim antes = IO.Directory.GetCurrentDirectory(), cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        IO.Directory.SetCurrentDirectory(sDir)
        Dim errores As New List(Of String)
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(o, e) errores.Add(e.Exception.Message)
        AddHandler Application.ThreadException, anota
        Try
            Assert.True(tars.ficheroEscribe(New funGene.clsArchivo("tarifas." & funDeclara.APLI_IXSAVEL_TARI_EXT)))
            Using f = frmTarifasPerso.Instance(tars)
                f.Show()
                Application.DoEvents()
                prueba(f, tars, errores)
            End Using
        Finally
            RemoveHandler Application.ThreadException, anota
            IO.Directory.SetCurrentDirectory(antes)
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    Friend Shared Function Control(Of T)(ByVal f As frmTarifasPerso, ByVal sNombre As String) As T
        Return CType(GetType(frmTarifasPerso).GetProperty(sNombre, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), T)
    End Function

    ' Another row picked in the tariffs editor's list shows that tariff's data (its detail grid
    ' had been styled before its columns were rebuilt).
    <Fact>
    Public Sub TarifasPersoOtraFilaMuestraSuTarifa()
        ConEditorDeTarifas(Sub(f, tars, errores)
                               Dim grid = Control(Of DataGridView)(f, "DataGridView_1")
                               grid.CurrentCell = grid.Rows(2).Cells(1)
                               Application.DoEvents()
                               Assert.Empty(errores)
                               Assert.Equal(tars.LasTarifas(2).Nombre, Control(Of TextBox)(f, "txtDatos_2").Text)
                           End Sub)
    End Sub

    ' Copy pressed, in the editor of a tariffs file, before any row was clicked copies the tariff
    ' shown (the grid has no current cell yet).
    <Fact>
    Public Sub TarifasPersoCopiaSinFilaPulsada()
        ConEditorDeTarifas(Sub(f, tars, errores)
                               Control(Of DataGridView)(f, "DataGridView_1").CurrentCell = Nothing
                               Control(Of Button)(f, "btnAccion_3").PerformClick()
                               Application.DoEvents()
                               Assert.Empty(errores)
                               Assert.EndsWith("(bis)", Control(Of TextBox)(f, "txtDatos_2").Text)
                           End Sub)
    End Sub
End Class
