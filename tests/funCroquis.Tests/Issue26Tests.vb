Imports System.Windows.Forms
Imports funCroquis

Public Class Issue26Tests
    ' A project holding three made-up wells, as a caller fills it.
    Private Shared Function proyectoConPozos() As clsProyectoCroquis
        Dim p As New clsProyectoCroquis(GetType(Issue26Tests).Assembly, New funGene.clsArchivo, New funGene.clsArchivo)
        For i = 1 To 3
            Dim c As New clsPozoCroquis(p) With {.NombreCroquis = "Sondeo " & i, .ProfundidadPozo = 50 + 10 * i, .NivelPiezometrico = 10 + i, .IDE = i}
            c.Hoja = "2317" : c.Octante = "4" : c.Punto = "000" & i
            p.LosCroquis.Add(c)
        Next
        Return p
    End Function

    ' The selector lists the three wells and nothing else, with the first one current, and its
    ' Load raises nothing (a blank row made current gave DBNull to CroquisSeleccinado).
    <Fact>
    Public Sub SelectorListaLosPozosSinFilasEnBlanco()
        Dim p = proyectoConPozos()
        Dim errores = FaultTests19.erroresDe(Sub()
                                                 Using f = frmSelecCroquis.Instance(p)
                                                     f.Show()
                                                     Application.DoEvents()
                                                     Dim rejilla = CType(f.Controls.Find("DataGridView_1", True)(0), DataGridView)
                                                     Assert.Equal({"Sondeo 1", "Sondeo 2", "Sondeo 3"}, rejilla.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("NOMBRE").Value)).ToArray())
                                                     Assert.Same(p.LosCroquis(0), f.CroquisSeleccinado)
                                                 End Using
                                             End Sub)
        Assert.Empty(errores)
    End Sub
    ' Saving a sketch project (Save with its .p_cro name) writes a file that, read back into a new
    ' project, gives the same base data and the same sketch and inventory databases.
    <Fact>
    Public Sub ProyectoSeGuardaYSeLeeIgual()
        Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "Issue26Croquis")
        IO.Directory.CreateDirectory(carpeta)
        Dim fichero = IO.Path.Combine(carpeta, "Obra del Molino.p_cro")
        Dim p As New clsProyectoCroquis(GetType(Issue26Tests).Assembly, New funGene.clsArchivo(IO.Path.Combine(carpeta, "croquis.mdb")), New funGene.clsArchivo(IO.Path.Combine(carpeta, "inventario.mdb")))
        p.sClave = "CR-07" : p.sLocalizacion = "Lorca (Murcia)" : p.sResumen = "Sondeos de la vega"
        p.sContrata = "Confederación del Segura" : p.sDirector = "A. Pérez" : p.sEmpresa = "Sondeos del Sur"
        p.Archivo = New funGene.clsArchivo(fichero)
        Assert.True(guardaProyecto(p))

        Dim leido As New clsProyectoCroquis(GetType(Issue26Tests).Assembly, New funGene.clsArchivo, New funGene.clsArchivo)
        Assert.True(leido.ficheroLee(New funGene.clsArchivo(fichero)))
        Assert.Equal({"CR-07", "Lorca (Murcia)", "Sondeos de la vega", "Confederación del Segura", "A. Pérez", "Sondeos del Sur"},
                     {leido.sClave, leido.sLocalizacion, leido.sResumen, leido.sContrata, leido.sDirector, leido.sEmpresa})
        Assert.Equal(p.ArchiBDCroquis.NombreCompleto, leido.ArchiBDCroquis.NombreCompleto)
        Assert.Equal(p.ArchiBDInventario.NombreCompleto, leido.ArchiBDInventario.NombreCompleto)
        Assert.Equal(fichero, leido.Archivo.NombreCompleto)
    End Sub
End Class
