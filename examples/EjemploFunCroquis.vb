' 004_funCroquis: a made-up well of three strata, two drilling diameters, casing with a filter, annular fill and a water level, drawn in its sketch window (frmPintaCroquis).
Imports funCroquis

''' <summary>
''' Fills the well's lists and then opens the sketch window on it.
''' </summary>
Module EjemploFunCroquis
    Sub Ejecuta()
        Dim oProyecto As New clsProyectoCroquis(GetType(EjemploFunCroquis).Assembly, New funGene.clsArchivo, New funGene.clsArchivo)
        oProyecto.RepresentaNivelPiezo = 3
        ' The 60 m depth matches the last depth of every list below, and each list covers 0–60
        ' with no gap between its entries.
        Dim oPozo As New clsPozoCroquis(oProyecto) With {.NombreCroquis = "S-1", .ProfundidadPozo = 60, .NivelPiezometrico = 12}
        oPozo.ListaColumnaLitologica.AddRange({New vDatosCroquis With {.nDesde = 0, .nHasta = 8, .nTrama = 2, .sDescri = "Arcillas"},
                                               New vDatosCroquis With {.nDesde = 8, .nHasta = 25, .nTrama = 5, .sDescri = "Arenas y gravas"},
                                               New vDatosCroquis With {.nDesde = 25, .nHasta = 60, .nTrama = 9, .sDescri = "Calizas"}})
        oPozo.ListaDiametrosPerforacion.AddRange({New vDatosCroquis With {.nDesde = 0, .nHasta = 20, .nDato = 500},
                                                  New vDatosCroquis With {.nDesde = 20, .nHasta = 60, .nDato = 350}})
        oPozo.ListaDiametrosEntubacion.AddRange({New vTubo With {.Id = 1, .nDesde = 0, .nHasta = 30, .nTipo = 1, .nDiam = 250},
                                                 New vTubo With {.Id = 2, .nDesde = 30, .nHasta = 60, .nTipo = 104, .nDiam = 250}})
        ' The annulus lies between 500 and 250, the first drilling diameter and the casing
        ' diameter.
        oPozo.ListaAcondicionamiento.Add(New vAnulares With {.nDesde = 0, .nHasta = 60, .nNumAnu = 1, .aAnu = New List(Of vAnular) From {New vAnular With {.nDimExt = 500, .nDimInt = 250, .nTrama = 1}}})
        ' Both auxiliary lists are derived from the casing list as it stands at this point, so
        ' they must be rebuilt whenever that list changes.
        oPozo.ListaAuxiliarEntubado = chequeoTubos(oPozo.ListaDiametrosEntubacion)
        oPozo.ListaAuxiliarFiltros = chequeoFiltros(oPozo.ListaDiametrosEntubacion)
        Dim oForm As frmPintaCroquis = frmPintaCroquis.Instance(oProyecto, oPozo)
        ' dibujaCroquis runs from Shown, once the window is on screen. ShowDialog then blocks
        ' until the window is closed.
        AddHandler oForm.Shown, Sub() oForm.dibujaCroquis()
        oForm.ShowDialog()
    End Sub
End Module
