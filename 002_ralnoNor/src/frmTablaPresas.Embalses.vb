' For fixed lists of dam sites, two routines build circle-based polygon layers, ask funPresas for
' the draining basin of each site, and write each basin that has points as a one-record polygon
' shapefile. Both take the same path for each index: look up the name, code and point that share
' that index in parallel arrays, then call calculaCuencaVertiente with that site's polygon list,
' then calcuCuencaAporta, creaCapaShape and ficheroCapaEscribe, in that order. The arrayRegistros
' list is created once and reused by every iteration. The class also declares four delegate types
' for form events.
Imports funPresas
Imports braraZo
Imports funAyudaFuncion
Imports brimeTec
Imports funGene
Imports System.Windows.Forms
Imports funMapa
Imports System.Drawing.Drawing2D
Imports System.Drawing

Partial Public Class frmTablaPresas
    Inherits Form

#Region "All booth"
#Region "CHAPU"


    ''' <summary>
    ''' Handles four named sites, each with its own hand-placed polygons. A site whose basin can't
    ''' be computed is reported in a message box and skipped.
    ''' </summary>
    Private Sub chapuCalculaEmbalses()
        Dim arrayCampos As ArrayList
        Dim arrayRegistros As New ArrayList
        Dim arrayRegistro() As Object
        Dim arrayRegistrosInsertar As ArrayList
        Dim shapeTemp As clsShapePoligono
        Dim arrPoints() As PointF
        Dim arrCodigos() As Integer
        Dim arrNombres() As String
        Dim arrayCapasPoligono() As ArrayList
        Dim indice As Integer
        Dim codigoInt As Integer
        Dim sNombre As String

        Dim arrPointsCirc() As PointF

        Dim vPresaV As vPresa
        Dim nombreFich As String

        Dim capaTemp As clsCapa

        arrayCampos = New ArrayList

        'Al-67
        arrNombres = {"AMADORIO", "GUADALEST", "BENIARRES", "TIBI"}
        ' arrNombres, arrCodigos and arrPoints are parallel: index i in each describes the same
        ' site, so all three must keep the same length and order.
        arrCodigos = {8021, 8014, 8009, 8027}
        ' These points are the dam positions passed to calculaCuencaVertiente. They are in the
        ' same coordinate units as the polygon centres below.
        arrPoints = {New PointF(738670, 4268980) _
                   , New PointF(744380, 4285190) _
                   , New PointF(729660, 4299695) _
                   , New PointF(712930, 4264250)}

        ' ReDim with upper bound 3 gives slots 0 to 3, one per name. The loop indexes this array
        ' by site, so it must match arrNombres.Length.
        ReDim arrayCapasPoligono(3)

        arrayCapasPoligono(0) = New ArrayList

        ' Each polygon comes from funTopo.PoligonoCircunferencia, called with a centre and two
        ' numeric arguments. creaPoligono then numbers the polygons within a site's list 1, 2, 3
        ' in the order they are added.
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(738280, 4269780), 1000, 360)
        shapeTemp = funShapes.creaPoligono(1, arrPointsCirc)
        arrayCapasPoligono(0).Add(shapeTemp)

        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(738300, 4270730), 500, 360)
        shapeTemp = funShapes.creaPoligono(2, arrPointsCirc)
        arrayCapasPoligono(0).Add(shapeTemp)

        ' Site 1's second polygon uses a larger second argument than its first, which is the
        ' reverse of site 0.
        arrayCapasPoligono(1) = New ArrayList

        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(744000, 4285400), 500, 360)
        shapeTemp = funShapes.creaPoligono(1, arrPointsCirc)
        arrayCapasPoligono(1).Add(shapeTemp)

        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(742670, 4286280), 1000, 360)
        shapeTemp = funShapes.creaPoligono(2, arrPointsCirc)
        arrayCapasPoligono(1).Add(shapeTemp)

        ' Site 2 is the only site in this routine with three polygons.
        arrayCapasPoligono(2) = New ArrayList

        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(729280, 4298850), 1000, 360)
        shapeTemp = funShapes.creaPoligono(1, arrPointsCirc)
        arrayCapasPoligono(2).Add(shapeTemp)

        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(727520, 4297780), 1000, 360)
        shapeTemp = funShapes.creaPoligono(2, arrPointsCirc)
        arrayCapasPoligono(2).Add(shapeTemp)

        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(725680, 4296740), 1000, 360)
        shapeTemp = funShapes.creaPoligono(3, arrPointsCirc)
        arrayCapasPoligono(2).Add(shapeTemp)

        arrayCapasPoligono(3) = New ArrayList

        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(712650, 4264330), 500, 360)
        shapeTemp = funShapes.creaPoligono(1, arrPointsCirc)
        arrayCapasPoligono(3).Add(shapeTemp)

        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(702350, 4276620), 500, 360)
        shapeTemp = funShapes.creaPoligono(2, arrPointsCirc)
        arrayCapasPoligono(3).Add(shapeTemp)

        For indice = 0 To arrNombres.Length - 1

            sNombre = arrNombres(indice)
            codigoInt = arrCodigos(indice)

            ' calculaCuencaVertiente returns a vPresa. When its bPosible is False, no basin or
            ' file is produced for the site, and the loop moves on to the next index.
            vPresaV = funPresas.calculaCuencaVertiente(arrPoints(indice), arrayCapasPoligono(indice))
            If vPresaV.bPosible = False Then
                MsgBox("No se ha podido generar presa en X: " & arrPoints(indice).X & " Y: " & arrPoints(indice).Y)
                Continue For
            End If

            ' Runs before the layer is written, for every site whose basin was possible. Its
            ' effect is not used by the lines below.
            funPresas.calcuCuencaAporta(sNombre, vPresaV)



            arrayRegistrosInsertar = New ArrayList


            ' Builds one attribute record, with ID = 1, for the single basin shape added to
            ' arrayRegistros.
            ReDim arrayRegistro(0)
            arrayRegistro(0) = 1
            arrayRegistrosInsertar.Add(arrayRegistro)

            arrayCampos = New ArrayList
            ' Rebuilt each iteration so that every layer receives its own one-field definition: an
            ' Int32 column named ID with width 11.
            arrayCampos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))


            shapeTemp = vPresaV.cuenca
            ' An empty basin writes nothing, and any file already on disk for that name is left as
            ' it was.
            If shapeTemp.Count > 0 Then
                ' arrayRegistros lives outside the loop. Without Clear, each layer would also
                ' carry every earlier site's basin, and those shapes would no longer line up with
                ' the one attribute record.
                arrayRegistros.Clear()
                arrayRegistros.Add(shapeTemp)

                capaTemp = funShapes.creaCapaShape(funCapas.TipoFormas.Poligonos, "Cuenca vertiente " & sNombre, arrayCampos, arrayRegistros, arrayRegistrosInsertar)

                ' No separator is inserted after dirTrabajoPresas. For "TIBI", the path is
                ' dirTrabajoPresas followed directly by "CapasPresas\Cuenca_TIBI.shp".
                nombreFich = funPresas.dirTrabajoPresas & "CapasPresas\Cuenca_" & sNombre & ".shp"
                capaTemp.ficheroCapaEscribe(New clsArchivo(nombreFich, "", "", ""))
            End If


        Next


    End Sub

    ''' <summary>
    ''' Same procedure for thirty numbered sites. Their names get a "Presa_" prefix, and a failed
    ''' site is skipped with no message.
    ''' </summary>
    Private Sub chapuCalculaLas30()


        Dim arrayCampos As ArrayList
        Dim arrayRegistros As New ArrayList
        Dim arrayRegistro() As Object
        Dim arrayRegistrosInsertar As ArrayList
        Dim shapeTemp As clsShapePoligono
        Dim arrPoints() As PointF
        Dim arrCodigos() As Integer
        Dim arrNombres() As String
        Dim arrayCapasPoligono() As ArrayList
        Dim indice As Integer
        Dim codigoInt As Integer
        Dim sNombre As String

        Dim arrPointsCirc() As PointF

        Dim vPresaV As vPresa
        Dim nombreFich As String

        Dim capaTemp As clsCapa

        arrayCampos = New ArrayList

        ' Thirty names, codes and points, which must stay index-aligned. For example, index 0 is
        ' name "16", code 7045, point (696675, 4198900).
        arrNombres = {"16", "59", "83", "158", "223", "305", "386", "437", "499", "516", _
                      "537", "556", "607", "651", "736", "956", "1156", "1226", "1351", "1400", _
                      "1513", "1543", "1569", "1595", "1645", "1716", "1745", "1785", "1833", "1899"}
        arrCodigos = {7045, 8001, 8005, 8009, 8009, 8009, 8009, 8009, 8009, 8009, _
                      8009, 8009, 8010, 8010, 8010, 8014, 8014, 8014, 8021, 8021, _
                      8027, 8027, 8027, 8027, 8027, 8027, 8027, 8029, 8034, 8034}
        arrPoints = {New PointF(696675, 4198900) _
                , New PointF(739150, 4301100) _
                , New PointF(752875, 4297300) _
                , New PointF(720950, 4283800) _
                , New PointF(726425, 4288375) _
                , New PointF(714300, 4284600) _
                , New PointF(727525, 4288900) _
                , New PointF(734254, 4290866) _
                , New PointF(730475, 4295225) _
                , New PointF(719575, 4297050) _
                , New PointF(733600, 4296625) _
                , New PointF(734300, 4304800) _
                , New PointF(759400, 4291100) _
                , New PointF(747750, 4293550) _
                , New PointF(770400, 4296025) _
                , New PointF(750275, 4280675) _
                , New PointF(753500, 4284150) _
                , New PointF(749725, 4288300) _
                , New PointF(736250, 4268900) _
                , New PointF(733050, 4274625) _
                , New PointF(720400, 4260025) _
                , New PointF(715200, 4262875) _
                , New PointF(721925, 4260150) _
                , New PointF(718800, 4264775) _
                , New PointF(709825, 4267950) _
                , New PointF(719075, 4269425) _
                , New PointF(721700, 4271975) _
                , New PointF(706825, 4255750) _
                , New PointF(692625, 4254100) _
                , New PointF(700275, 4287600)}

        ' Upper bound 29 gives thirty slots, which matches the thirty entries above.
        ReDim arrayCapasPoligono(29)

        ' Every site first gets polygon 1, centred on its own dam point with second argument 25.
        ' The bound 29 is written out rather than taken from arrNombres.Length.
        For indice = 0 To 29
            arrayCapasPoligono(indice) = New ArrayList

            arrPointsCirc = funTopo.PoligonoCircunferencia(arrPoints(indice), 25, 360)
            shapeTemp = funShapes.creaPoligono(1, arrPointsCirc)
            arrayCapasPoligono(indice).Add(shapeTemp)

        Next

        ' Extra polygons are appended to chosen sites by index. Their numbering starts at 2
        ' because polygon 1 is already present. Index 10 is site "537".
        indice = 10
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(736731, 4296320), 1000, 360)
        shapeTemp = funShapes.creaPoligono(2, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)

        ' Index 11 (site "556") shares polygon 2's centre with index 10. Its polygons 3 to 5 reuse
        ' the centres of site 2 in chapuCalculaEmbalses.
        indice = 11
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(736731, 4296320), 1000, 360)
        shapeTemp = funShapes.creaPoligono(2, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(729280, 4298850), 1000, 360)
        shapeTemp = funShapes.creaPoligono(3, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(727520, 4297780), 1000, 360)
        shapeTemp = funShapes.creaPoligono(4, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(725680, 4296740), 1000, 360)
        shapeTemp = funShapes.creaPoligono(5, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)

        ' Index 14 is site "736".
        indice = 14
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(762680, 4294160), 1000, 360)
        shapeTemp = funShapes.creaPoligono(2, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)

        ' Index 20 is site "1513", which gets two extra polygons with second arguments 750 and
        ' 500.
        indice = 20
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(716800, 4262860), 750, 360)
        shapeTemp = funShapes.creaPoligono(2, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(702290, 4276600), 500, 360)
        shapeTemp = funShapes.creaPoligono(3, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)

        ' Index 21 is site "1543". Index 24 ("1645") receives a polygon with the same centre and
        ' arguments.
        indice = 21
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(702300, 4276610), 1000, 360)
        shapeTemp = funShapes.creaPoligono(2, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)

        indice = 24
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(702300, 4276610), 1000, 360)
        shapeTemp = funShapes.creaPoligono(2, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)

        ' Index 28 (site "1833") gets eight extra polygons, numbered 2 to 9, with second arguments
        ' of 1000 or 2000.
        indice = 28
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(686760, 4272380), 1000, 360)
        shapeTemp = funShapes.creaPoligono(2, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(683000, 4272000), 1000, 360)
        shapeTemp = funShapes.creaPoligono(3, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(685700, 4274600), 2000, 360)
        shapeTemp = funShapes.creaPoligono(4, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(683600, 4276000), 2000, 360)
        shapeTemp = funShapes.creaPoligono(5, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(681400, 4276300), 1000, 360)
        shapeTemp = funShapes.creaPoligono(6, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(681700, 4277800), 1000, 360)
        shapeTemp = funShapes.creaPoligono(7, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(680150, 4279700), 2000, 360)
        shapeTemp = funShapes.creaPoligono(8, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)
        arrPointsCirc = funTopo.PoligonoCircunferencia(New PointF(679200, 4281700), 2000, 360)
        shapeTemp = funShapes.creaPoligono(9, arrPointsCirc)
        arrayCapasPoligono(indice).Add(shapeTemp)

        For indice = 0 To arrNombres.Length - 1

            ' The prefixed name feeds both the layer title and the file. For index 0, the file is
            ' Cuenca_Presa_16.shp under the CapasPresas folder.
            sNombre = "Presa_" & arrNombres(indice)
            codigoInt = arrCodigos(indice)

            vPresaV = funPresas.calculaCuencaVertiente(arrPoints(indice), arrayCapasPoligono(indice))
            ' Unlike the first routine, a failed site leaves no message, so the only sign of it is
            ' a missing shapefile.
            If vPresaV.bPosible = False Then
                Continue For
            End If

            funPresas.calcuCuencaAporta(sNombre, vPresaV)


            arrayRegistrosInsertar = New ArrayList
            ReDim arrayRegistro(0)
            arrayRegistro(0) = 1

            arrayRegistrosInsertar.Add(arrayRegistro)
            arrayCampos = New ArrayList
            arrayCampos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))

            ' From here on, the steps match the first routine: a one-record layer is built only
            ' when the basin has points, after arrayRegistros is cleared.
            shapeTemp = vPresaV.cuenca
            If shapeTemp.Count > 0 Then
                arrayRegistros.Clear()
                arrayRegistros.Add(shapeTemp)
                capaTemp = funShapes.creaCapaShape(funCapas.TipoFormas.Poligonos, "Cuenca vertiente " & sNombre, arrayCampos, arrayRegistros, arrayRegistrosInsertar)

                nombreFich = funPresas.dirTrabajoPresas & "CapasPresas\Cuenca_" & sNombre & ".shp"
                capaTemp.ficheroCapaEscribe(New clsArchivo(nombreFich, "", "", ""))
            End If

        Next
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Four delegate signatures. The names and parameters they carry are as declared: a button
    ''' number, a combo item name, an identifier with two Single coordinates and an Integer, and no
    ''' arguments for the view refresh.
    ''' </summary>
    Public Delegate Sub BotonPulsadoEventHandler(numBoton As Integer)
    Public Delegate Sub CambioEnComboEventHandler(sNombreItem As String)
    Public Delegate Sub CambioEnTablaEventHandler(sIde As String, nXX As Single, nYY As Single, nAlto As Integer)
    Public Delegate Sub RefrescaVistaEventHandler()
End Class
