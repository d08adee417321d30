Imports System.Windows.Forms
Imports funCroquis

Public Class ProyectoCroquisTests
    ' Saving a sketch project (Save with its .p_cro name) writes a file that, read back into a new
    ' project, gives the same base data, sketch and inventory databases, name, description and
    ' sketch settings.
    <Fact>
    Public Sub ProyectoSeGuardaYSeLeeIgual()
        ' The folder has a fixed name under the temp path and CreateDirectory does nothing if it
        ' exists, so each run writes the same .p_cro file again.
        Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "ProyectoCroquis")
        IO.Directory.CreateDirectory(carpeta)
        Dim fichero = IO.Path.Combine(carpeta, "Obra del Molino.p_cro")
        ' The two database files are only named, not created; the test compares only their full
        ' names after the read.
        Dim p As New clsProyectoCroquis(GetType(ProyectoCroquisTests).Assembly, New funGene.clsArchivo(IO.Path.Combine(carpeta, "croquis.mdb")), New funGene.clsArchivo(IO.Path.Combine(carpeta, "inventario.mdb")))
        ' Every field gets a distinct, non-default value, so a field that guardaProyecto does not
        ' write or ficheroLee does not read shows up as a mismatch below.
        p.sClave = "CR-07" : p.sLocalizacion = "Lorca (Murcia)" : p.sResumen = "Sondeos de la vega"
        p.sContrata = "Confederación del Segura" : p.sDirector = "A. Pérez" : p.sEmpresa = "Sondeos del Sur"
        p.Archivo = New funGene.clsArchivo(fichero)
        p.Nombre = "Obra del Molino" : p.Descripcion = "Sondeos de abastecimiento"
        p.DiametroMinimo = 80 : p.LongitudCono = 3.5 : p.TramoMinimo = 2 : p.ConoAutomatico = True : p.EscribirFecha = False
        ' p.Archivo is set to the .p_cro path before the save, and the read below opens that same
        ' path.
        Assert.True(guardaProyecto(p))

        ' The reading project starts with empty clsArchivo objects for both databases, so any
        ' database names it ends with can only have come from the file.
        Dim leido As New clsProyectoCroquis(GetType(ProyectoCroquisTests).Assembly, New funGene.clsArchivo, New funGene.clsArchivo)
        Assert.True(leido.ficheroLee(New funGene.clsArchivo(fichero)))
        Assert.Equal({"CR-07", "Lorca (Murcia)", "Sondeos de la vega", "Confederación del Segura", "A. Pérez", "Sondeos del Sur"},
                     {leido.sClave, leido.sLocalizacion, leido.sResumen, leido.sContrata, leido.sDirector, leido.sEmpresa})
        Assert.Equal(p.ArchiBDCroquis.NombreCompleto, leido.ArchiBDCroquis.NombreCompleto)
        Assert.Equal(p.ArchiBDInventario.NombreCompleto, leido.ArchiBDInventario.NombreCompleto)
        Assert.Equal(fichero, leido.Archivo.NombreCompleto)
        Assert.Equal({"Obra del Molino", "Sondeos de abastecimiento"}, {leido.Nombre, leido.Descripcion})
        ' Compared as Object so that Singles and Booleans fit one array; the F suffixes make the
        ' expected numbers Single, since a boxed Double 80 would not equal a boxed Single 80.
        Assert.Equal(Of Object)({80.0F, 3.5F, 2.0F, True, False}, {leido.DiametroMinimo, leido.LongitudCono, leido.TramoMinimo, leido.ConoAutomatico, leido.EscribirFecha})
    End Sub
End Class
