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

    ' Another row picked in the tariffs editor's list shows that tariff's data.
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

    ' A cost with six decimals, filled into a whole column from its header's box while the tariff
    ' is modified, keeps all six.
    <Fact>
    Public Sub TarifasPersoRellenaColumnaConSeisDecimales()
        ConEditorDeTarifas(Sub(f, tars, errores)
                               Control(Of Button)(f, "btnAccion_2").PerformClick()
                               Dim grid = Control(Of DataGridView)(f, "DataGridView_2")
                               Dim cabecera As New DataGridViewCellMouseEventArgs(1, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                               GetType(frmTarifasPerso).GetMethod("DataGridView_2_CellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {grid, cabecera})
                               Control(Of TextBox)(f, "txtTexto").Text = "21,893189"
                               Control(Of Button)(f, "btnTextoSi").PerformClick()
                               Assert.Empty(errores)
                               Assert.Equal(21.893189, CDbl(grid.Rows(11).Cells(1).Value))
                           End Sub)
    End Sub

    ' A tariff set is written to its XML file and read back whole, in Spanish; the file stands in
    ' the working folder, as clsArchivo joins folders with "\".
    <Fact>
    Public Sub TarifasSeGuardanYSeLeen()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "belroNorTar" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim antes As String = IO.Directory.GetCurrentDirectory()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        IO.Directory.SetCurrentDirectory(dir)
        Try
            Dim tars As New clsTarifas With {.Año = 2023}
            cargaValoresDefecto(tars)
            tars.LasTarifas(0).aCostEne(3, 1) = 0.125
            cargaReactivaDefecto(tars.LasTarifas(0))
            Dim nombre As String = "mis tarifas." & funDeclara.APLI_IXSAVEL_TARI_EXT
            Assert.True(tars.ficheroEscribe(New funGene.clsArchivo(nombre)))
            Assert.True(IO.File.Exists(nombre))

            Dim leidas As New clsTarifas
            Assert.True(leidas.ficheroLee(New funGene.clsArchivo(nombre)))
            Assert.Equal(tars.count, leidas.count)
            Assert.Equal(2023, leidas.Año)
            Assert.Equal("2.0A", leidas.LasTarifas(0).Nombre)
            Assert.Equal(0.125, leidas.LasTarifas(0).aCostEne(3, 1), 6)
            Assert.Equal(0.8F, leidas.LasTarifas(0).aCostRea(1).nHasta)
        Finally
            IO.Directory.SetCurrentDirectory(antes)
            Threading.Thread.CurrentThread.CurrentCulture = cultura
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' A tariffs file written in Spanish (dd/MM/yyyy) is read back, holidays and dates, where the
    ' month comes first.
    <Fact>
    Public Sub TarifasSeLeenEnCulturaMesPrimero()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "belroNorTar" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim antes As String = IO.Directory.GetCurrentDirectory()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        IO.Directory.SetCurrentDirectory(dir)
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
            Dim tars As New clsTarifas With {.Año = 2023}
            cargaValoresDefecto(tars)
            tars.FechaCreacion = New Date(2023, 1, 20)
            tars.aFestivos.Clear()
            tars.aFestivos.AddRange({New Date(2023, 3, 5), New Date(2023, 12, 25)})
            Dim nombre As String = "tarifas." & funDeclara.APLI_IXSAVEL_TARI_EXT
            Assert.True(tars.ficheroEscribe(New funGene.clsArchivo(nombre)))

            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
            Dim leidas As New clsTarifas
            ' A failed read shows its message, which is closed here.
            Using cierraAvisos As New Timer With {.Interval = 300, .Enabled = True}
                AddHandler cierraAvisos.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(m) m.Modal).ToList().ForEach(Sub(m) m.Hide())
                Assert.True(leidas.ficheroLee(New funGene.clsArchivo(nombre)))
            End Using
            Assert.Equal({New Date(2023, 3, 5), New Date(2023, 12, 25)}, leidas.aFestivos.ToArray)
            Assert.Equal(New Date(2023, 1, 20), leidas.FechaCreacion)
        Finally
            IO.Directory.SetCurrentDirectory(antes)
            Threading.Thread.CurrentThread.CurrentCulture = cultura
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' Weekends are holidays; listed holidays move into the tariff year, and 29 February of a
    ' leap year is dropped in a common year.
    <Fact>
    Public Sub FestivosDelAñoDeLaTarifa()
        Dim tars As New clsTarifas With {.Año = 2023}
        tars.aFestivos.Clear()
        tars.aFestivos.Add(New Date(2020, 1, 6))
        tars.aFestivos.Add(New Date(2020, 2, 29))
        Assert.True(cambiaFestivos(tars))
        Assert.Equal(365, tars.DiasFestivos.GetUpperBound(0))
        Assert.True(tars.DiasFestivos(1))   ' domingo 1/1/2023
        Assert.False(tars.DiasFestivos(2))  ' lunes
        Assert.True(tars.DiasFestivos(6))   ' 6 de enero, viernes
        Assert.Equal({New Date(2023, 1, 6)}, tars.aFestivos.ToArray)
    End Sub

    ' The holiday dialog of a tariff: a holiday unticked and Aceptar hand back the tariff without it.
    <Fact>
    Public Sub FestivosDesmarcadoSeQuitaAlAceptar()
        Dim tars As New clsTarifas With {.Año = 2023}
        tars.aFestivos.Clear()
        tars.aFestivos.AddRange({New Date(2023, 1, 6), New Date(2023, 12, 25)})
        Using f As New frmFestivos(tars)
            f.Show()
            Dim lista = CType(f.Controls.Find("chkList_1", True)(0), CheckedListBox)
            lista.SelectedIndex = 1
            lista.SetItemChecked(1, False)
            CType(f.Controls.Find("BAceptar_1", True)(0), Button).PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal({New Date(2023, 1, 6)}, f.Tarifas.aFestivos.ToArray)
        End Using
    End Sub
End Class
