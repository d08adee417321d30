Imports System.Windows.Forms
Imports funCroquis
' Forms are built on one thread at a time: Mono's WinForms fails natively when two test classes build them at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class PintaCroquisTests
    Private Shared Function proyecto() As clsProyectoCroquis
        Return New clsProyectoCroquis(GetType(PintaCroquisTests).Assembly, New funGene.clsArchivo, New funGene.clsArchivo)
    End Function

    ' Runs a form job and gives back the messages of the exceptions its events raised.
    Friend Shared Function erroresDe(ByVal trabajo As Action) As List(Of String)
        Dim errores As New List(Of String)
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(o, e) errores.Add(e.Exception.Message)
        AddHandler Application.ThreadException, anota
        Try
            trabajo()
            Application.DoEvents()
        Finally
            RemoveHandler Application.ThreadException, anota
        End Try
        Return errores
    End Function

    ' The sketch window (tool tip colour Mono admits) loads without error, and a water point's first
    ' page (form colour) is built.
    <Fact>
    Public Sub FormulariosDeCroquisYPuntoCargan()
        Dim p = proyecto()
        Dim pozo As New clsPozoCroquis(p)
        Assert.Empty(erroresDe(Sub() frmPintaCroquis.Instance(p, pozo).Show()))
        frmPintaCroquis.Instance(p, pozo).Dispose()
        ' Built as frmDatosPunto builds it (the page is Friend).
        Dim tPagina = GetType(funHidro.frmDatosPunto).Assembly.GetType("funHidro.frmDatosPunto_1")
        Using f = CType(Activator.CreateInstance(tPagina, New Object() {Nothing, 1, New Drawing.Point(0, 0), p, True, False}), Form)
            Assert.Equal(Drawing.SystemColors.Control, f.BackColor)
        End Using
    End Sub

    ' A made-up well of three strata, two drilling diameters, casing with a filter, annular fill
    ' and a water level.
    Friend Shared Function pozoConCroquis(ByVal p As clsProyectoCroquis) As clsPozoCroquis
        Dim pozo As New clsPozoCroquis(p) With {.NombreCroquis = "S-1", .ProfundidadPozo = 60, .NivelPiezometrico = 12}
        pozo.ListaColumnaLitologica.AddRange({New vDatosCroquis With {.nDesde = 0, .nHasta = 15, .sDescri = "Arcillas"},
                                              New vDatosCroquis With {.nDesde = 15, .nHasta = 60, .sDescri = "Calizas"}})
        pozo.ListaDiametrosPerforacion.AddRange({New vDatosCroquis With {.nDesde = 0, .nHasta = 20, .nDato = 500},
                                                 New vDatosCroquis With {.nDesde = 20, .nHasta = 60, .nDato = 350}})
        pozo.ListaDiametrosEntubacion.AddRange({New vTubo With {.Id = 1, .nDesde = 0, .nHasta = 30, .nTipo = 1, .nDiam = 250},
                                                New vTubo With {.Id = 2, .nDesde = 30, .nHasta = 60, .nTipo = 104, .nDiam = 250}})
        pozo.ListaAcondicionamiento.Add(New vAnulares With {.nDesde = 0, .nHasta = 60, .nNumAnu = 1, .aAnu = New List(Of vAnular) From {New vAnular With {.nDimExt = 500, .nDimInt = 250, .nTrama = 1}}})
        pozo.ListaAuxiliarEntubado = chequeoTubos(pozo.ListaDiametrosEntubacion)
        pozo.ListaAuxiliarFiltros = chequeoFiltros(pozo.ListaDiametrosEntubacion)
        Return pozo
    End Function

    ' How many pixels of a picture box's image (none without one) are of the colour asked for.
    Friend Shared Function pixeles(ByVal caja As PictureBox, ByVal esDelColor As Func(Of Drawing.Color, Boolean)) As Integer
        Dim imagen = CType(caja.Image, Drawing.Bitmap), n = 0
        If imagen Is Nothing Then Return 0
        For x = 0 To imagen.Width - 1
            For y = 0 To imagen.Height - 1
                If esDelColor(imagen.GetPixel(x, y)) Then n += 1
            Next
        Next
        Return n
    End Function

    ' The well drawn as a water column: the sketch window draws it, with the water's blue and the
    ' bore's walls.
    <Fact>
    Public Sub CroquisDibujaElPozo()
        Dim p = proyecto()
        p.RepresentaNivelPiezo = 3
        Dim pozo = pozoConCroquis(p)
        Using f = frmPintaCroquis.Instance(p, pozo)
            f.Show()
            Application.DoEvents()
            Assert.True(f.dibujaCroquis())
            Dim caja = CType(f.Controls.Find("picMapa", True)(0), PictureBox)
            Dim agua = pixeles(caja, Function(c) c.B > 200 AndAlso c.R < 160)
            Dim negro = pixeles(caja, Function(c) c.R < 150 AndAlso c.G < 150 AndAlso c.B < 150)
            Assert.True(agua > 100, "agua " & agua)
            Assert.True(negro > 100, "negro " & negro)
        End Using
    End Sub

    ' A drilling list closed by an entry with nHasta 0 (the end of list that the depth labels
    ' stop at) draws the same water column as the list without it.
    <Fact>
    Public Sub FinDeListaDePerforacionNoCambiaLaColumnaDeAgua()
        Dim p = proyecto()
        p.RepresentaNivelPiezo = 3
        Dim agua As New List(Of Integer)
        For Each conFin In {False, True}
            Dim pozo = pozoConCroquis(p)
            If conFin Then pozo.ListaDiametrosPerforacion.Add(New vDatosCroquis With {.nDesde = 60, .nHasta = 0})
            Using f = frmPintaCroquis.Instance(p, pozo)
                f.Show()
                Application.DoEvents()
                Assert.True(f.dibujaCroquis())
                agua.Add(pixeles(CType(f.Controls.Find("picMapa", True)(0), PictureBox), Function(c) c.B > 200 AndAlso c.R < 160))
            End Using
        Next
        Assert.Equal(agua(0), agua(1))
    End Sub
End Class
