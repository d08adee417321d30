Imports belroNor
Imports System.Drawing
Imports System.Windows.Forms

Public Class belroNorTests
    ' The language switch rewrites the message texts; an unknown code falls back to Spanish.
    <Fact>
    Public Sub IdiomaCambiaLosTextos()
        funDeclara.IdiomaDeLaLibreria = "en-US"
        Assert.Equal("Pipe table not found or is not correct", funDeclara.APLI_IXSAVEL_AVISO3)
        funDeclara.IdiomaDeLaLibreria = "fr-FR"
        Assert.Equal("es-ES", funDeclara.IdiomaDeLaLibreria)
        Assert.Equal("La tabla de materiales no se encuentra o no es correcta", funDeclara.APLI_IXSAVEL_AVISO3)
    End Sub

    ' A tariff set is written to its XML file and read back whole. The file keeps dates as
    ' dd/MM/yyyy and reads them by the current culture, so the test runs in Spanish; the file
    ' stands in the working folder, as clsArchivo joins folders with "\".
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

    ' One design point: the head curve H = H0 + K·Q^M passes through it, starts at 1.33 times its
    ' head and reaches 0 at twice its flow.
    <Fact>
    Public Sub CurvaCaracteristicaDesdeUnPunto()
        Dim c As New clsCurvaBomba
        c.add(New PointF(36, 30))
        calculaCurvaCaracteristicaBomba(c)
        Dim H = Function(q As Double) c.misVaris(1) + c.misVaris(2) * q ^ c.misVaris(3)
        Assert.Equal(39.9, c.misVaris(1), 6)
        Assert.Equal(30, H(0.01), 4)
        Assert.Equal(0, H(0.02), 4)
    End Sub

    ' Two points give the efficiency parabola through the origin; other counts give zeros.
    <Fact>
    Public Sub CurvaRendimiento()
        Dim c As New clsCurvaBomba
        c.add(New PointF(10, 50))
        c.add(New PointF(20, 80))
        calculaCurvaRendimientoBomba(c)
        Assert.Equal(-0.1, c.misVaris(1), 6)
        Assert.Equal(6, c.misVaris(2), 6)
        c.add(New PointF(30, 90))
        calculaCurvaRendimientoBomba(c)
        Assert.Equal(0, c.misVaris(1))
    End Sub

    ' A curve list goes to XML and back; curves are renumbered 1..n as they are read.
    <Fact>
    Public Sub ListadoCurvasXML()
        Dim lista As New clsListadoCurvas With {.Nombre = "Bombas"}
        For Each nom In {"B", "A"}
            Dim c As New clsCurvaBomba With {.Nombre = nom, .Tipo = clsCurvaBomba.Tipo_Curva_Bomba.Caracteristica}
            c.add(New PointF(10, 40)) : c.add(New PointF(20, 30))
            lista.addCurva(c)
        Next
        Dim sw As New IO.StringWriter
        Dim w As New Xml.XmlTextWriter(sw)
        w.WriteStartElement("raiz")
        Assert.True(lista.SerializaXML(w))
        w.WriteEndElement() : w.Flush()
        Dim doc As New Xml.XmlDocument
        doc.LoadXml(sw.ToString)
        Dim leida As New clsListadoCurvas
        Assert.True(leida.DeSerializaXML(0, "/raiz/", doc))
        Assert.Equal("Bombas", leida.Nombre)
        Assert.Equal({"B", "A"}, leida.LasCurvas.Select(Function(x) x.Nombre).ToArray)
        Assert.Equal(2, leida.LasCurvas(1).IDE)
        Assert.Equal(2, leida.LasCurvas(1).count)
        Assert.Equal(clsCurvaBomba.Tipo_Curva_Bomba.Caracteristica, leida.LasCurvas(0).Tipo)
        leida.reordenaCurvasNombre()
        Assert.Equal("A", leida.LasCurvas(0).Nombre)
        Assert.Equal(1, leida.LasCurvas(0).IDE)
    End Sub
End Class

Public Class belroNorFormTests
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
