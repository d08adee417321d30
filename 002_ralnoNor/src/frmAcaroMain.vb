' Builds aquifer reserve estimates from piezometer water levels and shows them as monthly series,
' in a small window docked under a frmDirector form. Buttons 1 and 3 take the aquifer polygon
' selected in the active shapefile layer and open assistant windows for it. Button 4 takes the
' aquifers picked in a list and reads each piezometer's levels through sacaSeriesTemp_Aux. It
' converts them to reserves with cota2Reservas and cota2ReservasAux, merges sector series with
' sumaSeries, and writes one FECHA/RT/RU table per series. Button 5 reads those tables back
' through sacaSerieReser and charts them in frmVerGraficos. The form keeps one shared instance and
' follows the director when it moves or closes.
Imports brimeTec
Imports brimeTec.brimeTec
Imports brimeTec.clsCapa
Imports funGene.funDeclara

Imports funTrasero
Imports funTrasero.funSeries
Imports funTrasero.funCadEst
Imports funTrasero.funDeclara

Public Class frmAcaroMain
    ''' <summary>
    ''' Single shared form handed out by Instance; a new one is built only when this is Nothing or
    ''' disposed.
    ''' </summary>
    Private Shared ChildInstance As frmAcaroMain = Nothing

    ''' <summary>
    ''' Director this window docks under; its FormClosing and MeHeMovido events are handled at the
    ''' end of the class, and its comboSelect and linSelect supply the selected aquifer row.
    ''' </summary>
    Public WithEvents fDirec As frmDirector
    ''' <summary>
    ''' Chart window reused across Button 5 clicks; it is rebuilt only when Nothing or disposed,
    ''' otherwise it is reloaded with cargaSeries.
    ''' </summary>
    Private WithEvents fVerGrafi As frmVerGraficos

    ''' <summary>
    ''' View whose capaActiva is read in Button_Click to find the aquifer layer.
    ''' </summary>
    Private _miFormularioVista As clsVista
    '
    ' Proiedad que permite acceder a la vista que hemos de tratar
    '
    Public Property miFormularioVista() As clsVista
        Get
            miFormularioVista = _miFormularioVista
        End Get
        Set(ByVal Value As clsVista)
            _miFormularioVista = Value
        End Set
    End Property
    '
    'Funciones anejas para la creación de instancia
    '
    Public Shared Function Instance(ByVal oVista As clsVista, ByVal eseDirec As frmDirector) As frmAcaroMain
        ' When a live instance already exists, oVista and eseDirec are ignored, so the form keeps
        ' the view and director it was first built with.
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmAcaroMain(oVista, eseDirec)
        End If
        ' Applies to both a new and a reused form; it does not call Show, so a new form becomes
        ' visible only when the caller shows it.
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    ''' <summary>
    ''' Adds the sector series of one aquifer month by month from fecha1 to fecha2 and returns
    ''' Nothing for a Nothing or empty list. Example: sectors holding 10 and 5 hm³ for March give 15
    ''' for March, but if either sector has no value for March, the sum gets no March value at all
    ''' rather than a partial total.
    ''' </summary>
    Private Function sumaSeries(ByVal esasSeriesAux As ArrayList, _
                                ByVal fecha1 As Date, ByVal fecha2 As Date, ByRef miFilaAcui As DataRow) As clsSerieDatosTempo
        Dim esaSerieSum As clsSerieDatosTempo = Nothing
        Dim fechaAux As Date
        If Not esasSeriesAux Is Nothing AndAlso esasSeriesAux.Count > 0 Then
            Dim nVal, nAcum As Single
            Dim laSerieAux As clsSerieDatosTempo
            ' The aquifer row's C_ACU becomes the name, but Button4_Click renames the result to
            ' "TE_" plus the code afterwards.
            Dim nombSerSum As String = miFilaAcui.Item("C_ACU").ToString

            ' A single series is returned as a copy, so the Nombre and Tag set below leave the
            ' sector's own series as it was.
            If esasSeriesAux.Count = 1 Then
                esaSerieSum = copiaSerie(CType(esasSeriesAux.Item(0), clsSerieDatosTempo))
            Else
                '
                ' Crear la serie suma
                '
                Dim nuevaSerie As New funTrasero.clsSerieDatosTempo
                nuevaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Otra
                nuevaSerie.TipoValor = TipoValorSerie.VALOR_TIPO_Reserva
                nuevaSerie.TratamientoTemporal = Tratamiento_Temporal.Mensual
                nuevaSerie.Intervalo = 1
                nuevaSerie.FechaInicio = fecha1
                nuevaSerie.Unidades = "hm³"
                esaSerieSum = nuevaSerie
                ' Steps one calendar month at a time with AddMonths; fecha1 and fecha2 are the
                ' earliest start and latest end of the sector series as gathered by the caller.
                fechaAux = fecha1
                Do While fechaAux <= fecha2
                    nAcum = 0
                    For Each laSerieAux In esasSeriesAux
                        nVal = laSerieAux.valorPorFecha(fechaAux)
                        ' One missing sector value marks the whole month as missing, and Exit For
                        ' skips the remaining sectors for that month.
                        If nVal = laSerieAux.ValorNulo Then
                            nAcum = laSerieAux.ValorNulo
                            Exit For
                        Else
                            nAcum = nAcum + nVal
                        End If
                    Next
                    ' nAcum holds a null marker when a sector was missing; such months are not
                    ' inserted, so the sum has gaps instead of underestimated totals.
                    If Not nAcum = esaSerieSum.ValorNulo Then
                        esaSerieSum.insertarDatos(fechaAux, nAcum)
                    End If
                    fechaAux = fechaAux.AddMonths(1)
                Loop
            End If
            ' Set on both paths, so the single-sector copy is also tagged with the aquifer row.
            esaSerieSum.Nombre = nombSerSum
            esaSerieSum.Tag = miFilaAcui
        End If
        Return esaSerieSum
    End Function

    ''' <summary>
    ''' Returns a new monthly reserve series holding the same values as laSerie.
    ''' </summary>
    Private Function copiaSerie(ByVal laSerie As clsSerieDatosTempo) As clsSerieDatosTempo
        ' Only FechaInicio and the values come from the source; the type, monthly step, interval
        ' and hm³ units are fixed, whatever the source declared.
        Dim laCopia As New funTrasero.clsSerieDatosTempo
        laCopia.TipoSerieTemporal = Tipo_Serie_Temporal.Otra
        laCopia.TipoValor = TipoValorSerie.VALOR_TIPO_Reserva
        laCopia.TratamientoTemporal = Tratamiento_Temporal.Mensual
        laCopia.Intervalo = 1
        laCopia.FechaInicio = laSerie.FechaInicio
        laCopia.Unidades = "hm³"
        ' valor is read 1-based, so the array is declared with upper bound NumeroDatos and filled
        ' from index 1 before being handed to insertarDatosVector.
        Dim vDatos(laSerie.NumeroDatos) As Single
        For i As Integer = 1 To laSerie.NumeroDatos
            vDatos(i) = laSerie.valor(i)
        Next i
        laCopia.insertarDatosVector(vDatos)
        Return laCopia
    End Function

    ''' <summary>
    ''' Stores the view and director before any event can fire; Load later depends on fDirec being
    ''' set.
    ''' </summary>
    Public Sub New(ByVal oVista As clsVista, ByVal eseDirec As frmDirector)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _miFormularioVista = oVista
        fDirec = eseDirec
        ' The form becomes owned by the director's owner, so it stays with that window;
        ' eseDirec.Owner must be set or this line throws.
        eseDirec.Owner.AddOwnedForm(Me)
    End Sub

    Private Sub frmAcaroMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Gives the form the director's width and puts it directly below it, then hides the controls
    ''' this screen does not use and shrinks it to 160 pixels.
    ''' </summary>
    Private Sub frmAcaroMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim unPunto As System.Drawing.Point

        Me.Width = fDirec.Width

        unPunto = fDirec.Location
        Me.Location = New Point(unPunto.X, unPunto.Y + fDirec.Height)
        '
        ' Ocultar los botones innecesarios
        '
        DateTimePicker1.Visible = False
        ' The hidden pickers still supply fecha1 and fecha2 in Button_Click, with whatever value
        ' they currently hold.
        DateTimePicker2.Visible = False
        TabControl1.TabPages.Remove(TabPage2)
        GroupBox2.Visible = False
        Me.Height = 160
    End Sub

    ''' <summary>
    ''' Shared handler for buttons 1 and 3; the number taken from the button name chooses the branch
    ''' in the Select Case below.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_1.Click, _
            Button_3.Click
        Dim laCapa As clsCapa
        Dim elTema As DataRow
        Dim nBoton As Integer
        Dim elBoton As System.Windows.Forms.Button

        elBoton = CType(sender, System.Windows.Forms.Button)
        nBoton = funGene.funMisce.getIndex(elBoton.Name)
        '---------
        laCapa = _miFormularioVista.capaActiva
        ' AndAlso keeps the cast to clsCapaShape from running on layers that are not shapefiles.
        If laCapa.Tipo_Capa = funCapas.TipoCapa.tipoShape AndAlso Not laCapa.ModoEdicion AndAlso CType(laCapa, clsCapaShape).FileOpen Then
            With CType(laCapa, clsCapaShape)
                ' The layer's file name is compared in upper case, so "ali_acui" also matches, and
                ' the director's combo must be on "Acuífero" as well.
                If UCase(laCapa.Archivo.NombreArchivo) = "ALI_ACUI" AndAlso fDirec.comboSelect = "Acuífero" Then
                    ' linSelect gives the selected aquifer row or Nothing, which leads to the
                    ' warning further down.
                    elTema = fDirec.linSelect("Acuífero", False)
                    If Not elTema Is Nothing Then
                        ' Exit Sub would skip the FileClose at the end of the With block, so the
                        ' file is closed here before leaving.
                        If Not funDeclara.controlConexionBD Then
                            .FileClose()
                            Exit Sub
                        End If
                        Dim fecha1 As Date
                        Dim fecha2 As Date
                        fecha1 = Me.DateTimePicker1.Value
                        fecha2 = Me.DateTimePicker2.Value

                        Dim codigoConNombre As funDeclara.codigoConNombre
                        ' The code is padded to three characters by prefixing "000" and keeping
                        ' the last three: "7" becomes "007", "12" becomes "012", and a longer code
                        ' such as "1234" is cut to "234".
                        codigoConNombre.codigo = elTema.Item("C_ACU").ToString
                        codigoConNombre.codigo = "000" & codigoConNombre.codigo
                        codigoConNombre.codigo = codigoConNombre.codigo.Substring(codigoConNombre.codigo.Length - 3, 3)
                        codigoConNombre.nombre = elTema.Item("NOM_ACU").ToString
                        Dim filasArray() As DataRow
                        Dim amiCodAcu As String
                        ' Filter expression applied to the layer's selected elements to find the
                        ' attribute row of this aquifer.
                        amiCodAcu = "C_ACU = '" & codigoConNombre.codigo & "'"
                        filasArray = .filtraElementosSelec(amiCodAcu)
                        If Not filasArray Is Nothing Then
                            Dim elShape As clsShapePoligono
                            Dim ifila As Integer
                            Dim campoRecNo As String
                            campoRecNo = .TablaCapa.campoRecNo
                            ' The record-number field is 1-based, so subtracting 1 gives the
                            ' zero-based index for ItemShape; only the first matching row is used.
                            ifila = CInt(filasArray(0).Item(campoRecNo)) - 1
                            elShape = CType(CType(laCapa, clsCapaShape).ItemShape(ifila), clsShapePoligono)
                            Select Case nBoton
                                Case 1
                                    Dim criterio As String
                                    ' Averages PNP for each well (TOMA) joined to this aquifer
                                    ' between fecha1 and fecha2, one row per well, ordered by
                                    ' X_UTM; columns by position are name, X, Y, Z and the mean.
                                    criterio = "SELECT TOMA.NOMBRE, TOMA.X_UTM, TOMA.Y_UTM, TOMA.Z, Avg(IPA2.PNP) AS MediaDePNP" & _
                                    " FROM (ACU INNER JOIN IPA1 ON ACU.C_ACU = IPA1.C_ACU) INNER JOIN" & _
                                    " (TOMA INNER JOIN IPA2 ON" & _
                                    " (TOMA.C_TOMA = IPA2.C_TOMA) AND (TOMA.C_OCT = IPA2.C_OCT) AND (TOMA.C_HOJA = IPA2.C_HOJA)) " & _
                                    " ON (IPA1.TIPO = TOMA.TIPO) AND (IPA1.C_TOMA = TOMA.C_TOMA) AND (IPA1.C_OCT = TOMA.C_OCT) AND (IPA1.C_HOJA = TOMA.C_HOJA) " & _
                                    " WHERE (((IPA2.FECHA)>='" & fecha1.ToString & "'  AND   (IPA2.FECHA)<='" & fecha2.ToString & "') AND ((ACU.C_ACU)='" & _
                                    Replace(codigoConNombre.codigo, "'", "''") & "'))  GROUP BY TOMA.NOMBRE, TOMA.X_UTM, TOMA.Y_UTM, TOMA.Z  ORDER BY TOMA.X_UTM"
                                    Dim losDatos As DataSet
                                    losDatos = funAcaro.ejecutaSQL(criterio)
                                    Dim lapuntos As New Points3D
                                    '
                                    ' Estimar valores de cota para la superficie freática en base a los datos de las tomas
                                    '
                                    For Each fila As DataRow In losDatos.Tables(0).Rows
                                        ' Each point is X, Y and ground elevation minus mean PNP,
                                        ' the water-table elevation: Z 450 with mean PNP 30 gives
                                        ' 420.
                                        lapuntos.addpoint(CSng(fila.Item(1)), CSng(fila.Item(2)), CSng(fila.Item(3)) - CSng(fila.Item(4)))
                                    Next
                                    ' En la tabla tenemos coordenadas UTM
                                    '
                                    Dim laventana As New AsistenteReserva1(lapuntos, elShape)
                                    ' Opened non-modally and owned by this form, so it stays above
                                    ' it; several clicks open several windows.
                                    Me.AddOwnedForm(laventana)
                                    laventana.Show()

                                Case 3
                                    ' The padded code, the date range, the polygon and the
                                    ' code/name pair are passed to the fill-curve assistant.
                                    Dim laventana As New AsistenteCurvaLlenado1(codigoConNombre.codigo, fecha1, fecha2, elShape, codigoConNombre)
                                    Me.AddOwnedForm(laventana)
                                    laventana.Show()
                            End Select
                        Else
                            ' Reached when filtraElementosSelec returns Nothing for the padded
                            ' code.
                            MessageBox.Show("No hay ningún acuífero seleccionado", "No hay selección", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    Else
                        ' Reached when the director has no aquifer row selected.
                        MessageBox.Show("No hay ningún acuífero seleccionado", "No hay selección", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    MessageBox.Show("La capa y el desplegable activos deben ser los de acuíferos", "Capa activa incorrecta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                ' The shape file is closed after every branch above.
                .FileClose()
            End With
        Else
            MessageBox.Show("La capa y el desplegable activos deben ser los de acuíferos", "Capa activa incorrecta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Opens the fill-curve usage form modally; this form waits until it closes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_2.Click
        Dim frmTablaLlenado As New frmUsoCurvaLlenado
        frmTablaLlenado.ShowDialog()
    End Sub

    ''' <summary>
    ''' Works in two passes over the aquifers picked in frmListaAcuiferos: the first builds total
    ''' (RT) and useful (RU) reserve series, the second writes each pair into its own table. The
    ''' progress bar covers 0–50 % in the first pass and 50–100 % in the second, and either pass
    ''' stops when the user cancels.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_4.Click

        Dim deboCortar, bSumaSerie As Boolean
        Dim miConexOut As System.Data.OleDb.OleDbConnection
        Dim criterio As String
        Dim elCommandBuilder As System.Data.OleDb.OleDbCommandBuilder
        Dim elDataAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim elaRow As DataRow
        Dim laFila As DataRow
        Dim aSeriesReser, aSeriesCota, aSeriesAux As ArrayList
        Dim fecha1, fecha2, fechaAux As Date
        Dim frmLista As frmListaAcuiferos
        Dim loEspero As braraZo.frmBarraProgreso
        Dim laTabla As DataTable
        Dim NomSerReservas, NomSerCota As String
        Dim esaSerieCota, esaSerieReser As clsSerieDatosTempo
        Dim nAcuifero, kk As Integer, nPorcen, nTotal As Integer
        Dim kkk As Integer
        Dim codAcuifero As String

        Dim sLosCampos As String

        sLosCampos = ""

        ' Nothing runs without the main database, which supplies the piezometer readings used in
        ' sacaSeriesTemp_Aux.
        If Not funDeclara.controlConexionBD Then
            Exit Sub
        End If


        ' Connection to the oArchiLlena file; ACUIFEROS, SECTORES, INFO, the fill-curve tables and
        ' the output tables are all read or written through it.
        miConexOut = funGene.funADO.creaConexion(funAcaro.oArchiLlena.NombreCompleto, 0, "")

        If Not miConexOut Is Nothing Then

            criterio = "SELECT * FROM ACUIFEROS ORDER BY ACUIFERO;"
            laTabla = funGene.funADO.SacaTabla(miConexOut, criterio)

            If Not laTabla Is Nothing AndAlso laTabla.Rows.Count > 0 Then
                frmLista = New frmListaAcuiferos("Genera evolución temporal de Reservas", laTabla)
                ' On OK, frmLista.LaLista holds the chosen ACUIFEROS rows.
                If frmLista.ShowDialog(Me) = DialogResult.OK Then
                    loEspero = New braraZo.frmBarraProgreso
                    With loEspero
                        .Titulo = "Generando series temporales de piezometría..."
                        .Aviso = "Generando series temporales de piezometría..."
                        .BarraAvance = 0
                        .BarraRotulo = "0 %"
                        .Show()
                    End With

                    nAcuifero = 0
                    nTotal = frmLista.LaLista.Count

                    ' The write loop reads both lists with the same index kk, taking RT from
                    ' aSeriesReser and RU from aSeriesCota, and both are filled in the same order
                    ' below.
                    aSeriesReser = New ArrayList
                    aSeriesCota = New ArrayList
                    For Each laFila In frmLista.LaLista


                        ' Lets the progress form repaint and record a cancel click in CortaYa
                        ' between aquifers.
                        Application.DoEvents()
                        If loEspero.CortaYa Then Exit For
                        nAcuifero = nAcuifero + 1
                        loEspero.Aviso = laFila("ACUIFERO").ToString

                        ' First half of the bar: aquifer 3 of 12 gives CInt(12.5), which rounds to
                        ' even, so 12 %.
                        nPorcen = funGene.funMates.fMax(0, funGene.funMates.fMin(CInt(50 * (nAcuifero / nTotal)), 50))
                        loEspero.BarraAvance = nPorcen
                        loEspero.BarraRotulo = nPorcen.ToString & " %"

                        codAcuifero = laFila("C_ACU").ToString

                        ' nPorcen is reused here to hold the sector count; an aquifer is handled
                        ' by sector only when SUMA is true and it has more than one sector.
                        bSumaSerie = CBool(laFila("SUMA"))
                        nPorcen = CInt(laFila("SECTORES"))
                        If bSumaSerie And nPorcen > 1 Then

                            criterio = "SELECT * FROM SECTORES WHERE C_ACU = '" & Replace(codAcuifero, "'", "''") & "' ORDER BY SECTOR;"
                            laTabla = funGene.funADO.SacaTabla(miConexOut, criterio)
                            If Not laTabla Is Nothing AndAlso laTabla.Rows.Count > 0 Then

                                '
                                ' Bucle para los sectores para generar las series individuales siempre de RUEADO
                                ' y almacenarlas en el objeto adecuado
                                '
                                fecha1 = DateTime.MaxValue
                                ' Starting from MaxValue and MinValue lets the first sector series
                                ' set the range, which then widens to cover every sector.
                                fecha2 = DateTime.MinValue
                                aSeriesAux = New ArrayList
                                For Each elaRow In laTabla.Rows
                                    kk = CInt(elaRow("SECTOR"))
                                    criterio = "SELECT * FROM INFO WHERE C_ACU = '" & Replace(codAcuifero, "'", "''") & _
                                               "' AND SECTOR = " & kk.ToString & " AND ORDEN > 0 ORDER BY ORDEN;"
                                    ' Each sector series is named TE_<code>_<sector>, and that
                                    ' name becomes its output table.
                                    NomSerReservas = "TE_" & codAcuifero & "_" & kk.ToString

                                    esaSerieReser = sacaSeriesTemp_Aux(NomSerReservas, miConexOut, criterio, True)
                                    If Not esaSerieReser Is Nothing Then
                                        ' Sector series are kept in aSeriesReser as well as
                                        ' summed, so a three-sector aquifer writes TE_<code>_1 to
                                        ' TE_<code>_3 plus TE_<code>.
                                        aSeriesReser.Add(esaSerieReser)
                                        fecha1 = funGene.funMates.fMin(fecha1, esaSerieReser.FechaInicio)
                                        fecha2 = funGene.funMates.fMax(fecha2, esaSerieReser.FechaFinal)
                                        aSeriesAux.Add(esaSerieReser)
                                    End If
                                    esaSerieReser = Nothing
                                Next
                                '
                                ' Confección de la serie suma
                                '
                                If aSeriesAux.Count > 0 Then
                                    ' Passing laFila tags the sum with the aquifer row; the name
                                    ' from sumaSeries is then replaced by TE_<code>.
                                    esaSerieReser = sumaSeries(aSeriesAux, fecha1, fecha2, laFila)
                                    If Not esaSerieReser Is Nothing Then
                                        esaSerieReser.Nombre = "TE_" & codAcuifero
                                        aSeriesReser.Add(esaSerieReser)
                                    End If
                                    esaSerieReser = Nothing
                                End If

                                '
                                ' ===================
                                ' Bucle para los sectores para generar las series individuales siempre de COTA_B
                                ' y almacenarlas en el objeto adecuado
                                '
                                fecha1 = DateTime.MaxValue
                                fecha2 = DateTime.MinValue
                                aSeriesAux = New ArrayList
                                For Each elaRow In laTabla.Rows
                                    kk = CInt(elaRow("SECTOR"))
                                    criterio = "SELECT * FROM INFO WHERE C_ACU = '" & Replace(codAcuifero, "'", "''") & _
                                               "' AND SECTOR = " & kk.ToString & " AND ORDEN > 0 ORDER BY ORDEN;"
                                    NomSerCota = "TE_" & codAcuifero & "_" & kk.ToString

                                    esaSerieReser = sacaSeriesTemp_Aux(NomSerCota, miConexOut, criterio, False)
                                    If Not esaSerieReser Is Nothing Then
                                        aSeriesCota.Add(esaSerieReser)
                                        fecha1 = funGene.funMates.fMin(fecha1, esaSerieReser.FechaInicio)
                                        fecha2 = funGene.funMates.fMax(fecha2, esaSerieReser.FechaFinal)
                                        aSeriesAux.Add(esaSerieReser)
                                    End If
                                    esaSerieReser = Nothing
                                Next
                                '
                                ' Confección de la serie suma
                                '
                                If aSeriesAux.Count > 0 Then
                                    esaSerieReser = sumaSeries(aSeriesAux, fecha1, fecha2, laFila)
                                    If Not esaSerieReser Is Nothing Then
                                        esaSerieReser.Nombre = "TE_" & codAcuifero
                                        aSeriesCota.Add(esaSerieReser)
                                    End If
                                    esaSerieReser = Nothing
                                End If
                            End If

                        Else
                            '
                            ' El piezómetro o acuífero no es compuesto, esto es, su serie es única
                            ' Sólo es suficiente con generar una serie vía BASE DE DATOS ACCESS
                            '
                            criterio = "SELECT * FROM INFO WHERE C_ACU = '" & Replace(codAcuifero, "'", "''") & _
                                               "' AND ORDEN > 0 ORDER BY ORDEN;"
                            ' A single-sector aquifer reads all its INFO rows at once; the series
                            ' is renamed TE_<code>, so only that table is written.
                            NomSerReservas = "TE_" & codAcuifero & "_1"
                            '
                            ' Son series de Reserva Total
                            '
                            esaSerieReser = sacaSeriesTemp_Aux(NomSerReservas, miConexOut, criterio, True)
                            If Not esaSerieReser Is Nothing Then
                                esaSerieReser.Nombre = "TE_" & codAcuifero
                                aSeriesReser.Add(esaSerieReser)
                            End If
                            esaSerieReser = Nothing
                            '
                            ' Son series de Reserva Útil
                            '
                            esaSerieReser = sacaSeriesTemp_Aux(NomSerReservas, miConexOut, criterio, False)
                            If Not esaSerieReser Is Nothing Then
                                esaSerieReser.Nombre = "TE_" & codAcuifero
                                aSeriesCota.Add(esaSerieReser)
                            End If
                            esaSerieReser = Nothing
                        End If
                    Next
                    Application.DoEvents()
                    loEspero.Aviso = funGene.funDeclara.APLI_GENE_AVISO102
                    ' Captured after the loop so a cancel during the first pass also skips the
                    ' table writing.
                    deboCortar = loEspero.CortaYa
                    laTabla = Nothing

                    If Not deboCortar And aSeriesReser.Count > 0 Then
                        With loEspero
                            .Titulo = "Generando tablas de evolución de recursos..."
                            .Aviso = "Generando tablas de evolución de recursos..."
                            .BarraAvance = 0
                            .BarraRotulo = "0 %"
                            .Show()
                        End With

                        nAcuifero = 0
                        nTotal = aSeriesReser.Count
                        ' Column definitions passed to creaTabla for every output table: a
                        ' required date and two nullable reals.
                        sLosCampos = "[FECHA] datetime not NULL," & _
                                             "[RT] real NULL," & _
                                             "[RU] real NULL"

                        For kk = 0 To nTotal - 1
                            esaSerieReser = CType(aSeriesReser.Item(kk), clsSerieDatosTempo)
                            esaSerieCota = CType(aSeriesCota.Item(kk), clsSerieDatosTempo)

                            Application.DoEvents()
                            If loEspero.CortaYa Then
                                Exit For
                            End If
                            nAcuifero = nAcuifero + 1
                            loEspero.Aviso = esaSerieReser.Nombre

                            ' Second half of the bar: series 6 of 8 gives 50 + CInt(37.5), which
                            ' rounds to even, so 88 %.
                            nPorcen = 50 + funGene.funMates.fMax(0, funGene.funMates.fMin(CInt(50 * (nAcuifero / nTotal)), 50))
                            loEspero.BarraAvance = nPorcen
                            loEspero.BarraRotulo = nPorcen.ToString & " %"

                            ' The series name becomes the table name, for example TE_007 or
                            ' TE_007_2.
                            codAcuifero = esaSerieReser.Nombre

                            'Le quitamos la tabla que tenga ya guardada
                            bSumaSerie = True
                            ' bSumaSerie is reused as the "may create" flag: an existing table is
                            ' dropped first, and if the drop fails this series is skipped.
                            If funGene.funADO.existeTabla(miConexOut, codAcuifero) Then
                                bSumaSerie = funGene.funADO.borraTabla(miConexOut, codAcuifero)
                            End If

                            If bSumaSerie Then
                                If funGene.funADO.creaTabla(miConexOut, codAcuifero, sLosCampos) Then
                                    ' The SELECT only gives the adapter a schema so the command
                                    ' builder can derive the INSERT; the new table is empty, so
                                    ' Fill yields an empty DataTable with the right columns.
                                    criterio = "SELECT * FROM " & codAcuifero & " ORDER BY FECHA;"
                                    elDataAdapter = New System.Data.OleDb.OleDbDataAdapter(criterio, miConexOut)
                                    elCommandBuilder = New System.Data.OleDb.OleDbCommandBuilder(elDataAdapter)
                                    elDataAdapter.InsertCommand = elCommandBuilder.GetInsertCommand()

                                    '
                                    ' Relleno de la tabla con los valores del acuífero
                                    '
                                    Dim latabla1 As DataTable
                                    latabla1 = New System.Data.DataTable

                                    elDataAdapter.Fill(latabla1)

                                    Dim NuevaFilaRP As DataRow
                                    Dim reserTot As Single
                                    Dim reserUtil As Single

                                    ' The date starts at the RT series start and advances one
                                    ' month per index, and the RU value at the same index is taken
                                    ' for that month; a row is written only when both values are
                                    ' present.
                                    fechaAux = esaSerieReser.FechaInicio()
                                    For kkk = 1 To esaSerieReser.NumeroDatos


                                        reserTot = esaSerieReser.valor(kkk)
                                        reserUtil = esaSerieCota.valor(kkk)

                                        If Not reserTot = esaSerieReser.ValorNulo AndAlso _
                                            Not reserUtil = esaSerieCota.ValorNulo Then

                                            NuevaFilaRP = latabla1.NewRow
                                            NuevaFilaRP.Item("FECHA") = fechaAux
                                            NuevaFilaRP.Item("RT") = reserTot
                                            NuevaFilaRP.Item("RU") = reserUtil
                                            latabla1.Rows.Add(NuevaFilaRP)
                                            NuevaFilaRP = Nothing
                                        End If
                                        fechaAux = fechaAux.AddMonths(1)
                                    Next kkk
                                    'Vuelcan
                                    elDataAdapter.Update(latabla1)
                                    latabla1 = Nothing
                                End If
                            End If
                        Next kk
                        Application.DoEvents()
                        loEspero.Aviso = funGene.funDeclara.APLI_GENE_AVISO102
                        deboCortar = loEspero.CortaYa
                    End If
                    ' The progress window is closed whether the run finished or was cancelled.
                    loEspero.cerrarMe()
                    loEspero = Nothing

                End If
                ' The list form is closed and disposed whichever button the user pressed.
                frmLista.Close()
                frmLista.Dispose()
            End If
        End If
        miConexOut = Nothing

    End Sub


    ''' <summary>
    ''' For the INFO rows in criterio (piezometers in ORDEN order), reads each B-type well's
    ''' readings from the main database, groups them to monthly values and converts them to reserves
    ''' with cota2Reservas. When several piezometers give series, each month takes the value of the
    ''' first one in ORDEN order that has data: if the first lacks May and the second has 42, May
    ''' gets 42. Returns Nothing when no piezometer gives a series.
    ''' </summary>
    Private Function sacaSeriesTemp_Aux(ByVal sNombreSector As String, _
                                        ByVal miConex As System.Data.OleDb.OleDbConnection, _
                                        ByVal criterio As String, _
                                        ByVal bReserTotal As Boolean) As funTrasero.clsSerieDatosTempo

        Dim aSeriesReser As New ArrayList
        Dim fechaAux, fecha1, fecha2 As Date
        Dim NomSerReservas As String
        Dim laFila, filaToma As DataRow
        Dim esaSerieReser, esaSerieAux As clsSerieDatosTempo
        Dim laTabla, LaTablaToma As DataTable
        Dim CodHoja, CodOcta, CodToma As String

        laTabla = funGene.funADO.SacaTabla(miConex, criterio)

        If Not laTabla Is Nothing AndAlso laTabla.Rows.Count > 0 Then

            fecha1 = DateTime.MaxValue
            fecha2 = DateTime.MinValue
            '
            ' Realmente esto me envía una tabla MUDE con muchos COD (8 bytes)
            For Each laFila In laTabla.Rows
                ' Working name TE_<CODIGO> for each piezometer; the returned series is renamed to
                ' sNombreSector.
                NomSerReservas = "TE_" & laFila("CODIGO").ToString
                CodHoja = laFila.Item("PIEZOMETRO_HOJA").ToString
                CodOcta = laFila.Item("PIEZOMETRO_OCT").ToString
                CodToma = laFila.Item("PIEZOMETRO_TOMA").ToString

                '
                ' ===================
                ' Bucle para los sectores para generar las series individuales
                ' y almacenarlas en el objeto adecuado
                '
                esaSerieReser = New clsSerieDatosTempo
                esaSerieReser.TipoSerieTemporal = Tipo_Serie_Temporal.Piezometría
                esaSerieReser.TipoValor = TipoValorSerie.VALOR_TIPO_Cota
                esaSerieReser.TratamientoTemporal = Tratamiento_Temporal.Diario
                esaSerieReser.Intervalo = 1
                esaSerieReser.Nombre = NomSerReservas
                ' The INFO row travels as Tag to the monthly series, where cota2Reservas reads
                ' RESERVA_MAX, NPL and TABLA_LLENADO from it.
                esaSerieReser.Tag = laFila

                ' The well is found by sheet, octant and intake code, accepting type B in either
                ' case.
                criterio = "SELECT TOMA.X_UTM, TOMA.Y_UTM, TOMA.Z FROM TOMA WHERE " & _
                                    " C_HOJA = '" & Replace(CodHoja, "'", "''") & "'" & _
                                    "   AND  C_OCT  = '" & Replace(CodOcta, "'", "''") & "'" & _
                                    "   AND  C_TOMA = '" & Replace(CodToma, "'", "''") & "'" & _
                                    "   AND (TIPO   = 'B'    OR  TIPO   = 'b') "

                ' Wells and readings come from the main database connection, not from miConex.
                LaTablaToma = funGene.funADO.SacaTabla(funDeclara.miConexionBD.Conexion, criterio)
                If Not LaTablaToma Is Nothing AndAlso LaTablaToma.Rows.Count > 0 Then
                    filaToma = LaTablaToma.Rows(0)
                    ' CInt rounds the coordinates and elevation to whole numbers.
                    esaSerieReser.X_UTM = CInt(filaToma.Item("X_UTM"))
                    esaSerieReser.Y_UTM = CInt(filaToma.Item("Y_UTM"))
                    esaSerieReser.COTA = CInt(filaToma.Item("Z"))

                    criterio = funTrasero.funSeries.devuelveConsultaBDA(5, "", CodHoja, CodOcta, CodToma, "B")
                    ' The readings query comes from devuelveConsultaBDA for this well; if no data
                    ' are read, the piezometer is skipped.
                    If funTrasero.funSeries.leerDatosDesdeBDA(funDeclara.miConexionBD, criterio, esaSerieReser, False) Then
                        ' Regroups the readings to monthly values with interval 1, over the span
                        ' the readings cover.
                        esaSerieAux = funTrasero.funSeries.agrupaSerie(esaSerieReser, esaSerieReser.FechaInicio, _
                                   esaSerieReser.FechaFinal, Tratamiento_Temporal.Mensual, 1)
                        ' A piezometer with no good monthly value is skipped.
                        If Not esaSerieAux Is Nothing AndAlso esaSerieAux.NumeroDatosBuenos > 0 Then
                            esaSerieAux.Nombre = NomSerReservas
                            ' Copied because agrupaSerie returns a new series, and cota2Reservas
                            ' needs the INFO row from its Tag.
                            esaSerieAux.Tag = esaSerieReser.Tag
                            '
                            ' Conversion de COTA a RESERVA
                            '
                            esaSerieReser = cota2Reservas(esaSerieAux, miConex, bReserTotal)
                            If Not esaSerieReser Is Nothing Then
                                fecha1 = funGene.funMates.fMin(fecha1, esaSerieReser.FechaInicio)
                                fecha2 = funGene.funMates.fMax(fecha2, esaSerieReser.FechaFinal)
                                aSeriesReser.Add(esaSerieReser)
                            End If
                            esaSerieReser = Nothing
                        End If
                    End If
                End If
            Next

            '
            ' La nueva serie está confeccionada? con diversos hoyos?
            '
            If aSeriesReser.Count > 0 Then
                If aSeriesReser.Count = 1 Then
                    ' A single series is returned as it is, only renamed.
                    esaSerieReser = CType(aSeriesReser.Item(0), clsSerieDatosTempo)
                    esaSerieReser.Nombre = sNombreSector
                    Return esaSerieReser
                Else
                    ' Both bounds go through redondeaFecha with the monthly setting before the
                    ' month-by-month merge.
                    fecha1 = funTrasero.funTrasero.redondeaFecha(fecha1, Tratamiento_Temporal.Mensual, True)
                    fecha2 = funTrasero.funTrasero.redondeaFecha(fecha2, Tratamiento_Temporal.Mensual, False)

                    '
                    ' Crear la serie suma
                    '
                    Dim valSuma As Single
                    Dim nuevaSerie As New funTrasero.clsSerieDatosTempo
                    nuevaSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Otra
                    nuevaSerie.TipoValor = TipoValorSerie.VALOR_TIPO_Reserva
                    nuevaSerie.TratamientoTemporal = Tratamiento_Temporal.Mensual
                    nuevaSerie.Intervalo = 1
                    nuevaSerie.Nombre = sNombreSector
                    nuevaSerie.FechaInicio = fecha1
                    nuevaSerie.Unidades = "hm³"
                    esaSerieReser = nuevaSerie
                    fechaAux = fecha1
                    Do While fechaAux <= fecha2

                        ' Stops at the first series, in list order, with a value for this month; a
                        ' month that none of them cover stays empty.
                        For Each esaSerieAux In aSeriesReser
                            valSuma = esaSerieAux.valorPorFecha(fechaAux)
                            If valSuma <> esaSerieAux.ValorNulo Then
                                esaSerieReser.insertarDatos(fechaAux, valSuma)
                                Exit For
                            End If
                        Next
                        fechaAux = fechaAux.AddMonths(1)
                    Loop

                    Return esaSerieReser
                End If
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Converts a monthly level series to reserves by interpolating in the fill-curve table named
    ''' in the INFO row's TABLA_LLENADO, clamped between 0 and RESERVA_MAX. With bReserTotal False,
    ''' the reserve at the NPL level is subtracted, giving useful reserve. Returns Nothing unless
    ''' the table yields at least four rows that convert to numbers.
    ''' </summary>
    Private Function cota2Reservas(ByVal seriePiezo As clsSerieDatosTempo, _
                                   ByVal miConex As System.Data.OleDb.OleDbConnection, _
                                   ByVal bReserTotal As Boolean) As clsSerieDatosTempo

        Dim i As Integer
        Dim vCota(), vReser() As Single

        Dim NPIEZOMETRO_MSNM, RESERVA_hm3 As String
        Dim laFilaClave As DataRow
        Dim esaReserTempoTotal As clsSerieDatosTempo
        Dim criterio As String
        Dim laTablaTablaLlenado As DataTable
        Dim nCotaperf, nCotaSup, nReserveFina As Single
        Dim valSeci As Single
        ' Declared with upper bound NumeroDatos and filled from index 1, matching the 1-based
        ' valor.
        Dim vLosDatosNuevos(seriePiezo.NumeroDatos) As Single
        Dim TablaAmiLaContraria As String

        NPIEZOMETRO_MSNM = "NPIEZOMETRO_msnm"
        RESERVA_hm3 = "RESERVA_hm³"

        ' Tag must be a DataRow with RESERVA_MAX, NPL and TABLA_LLENADO; sacaSeriesTemp_Aux sets
        ' it to the INFO row.
        laFilaClave = seriePiezo.Tag
        '
        ' Hacer un control para el script de SQl de la tabla de llenado
        ' Este método sólo funciona desde que la tabla de llenado está lista.
        ' Usarla para realizar series temporales de reservas
        '
        esaReserTempoTotal = New clsSerieDatosTempo
        esaReserTempoTotal.TipoSerieTemporal = Tipo_Serie_Temporal.Otra
        esaReserTempoTotal.TipoValor = TipoValorSerie.VALOR_TIPO_Reserva
        esaReserTempoTotal.TratamientoTemporal = seriePiezo.TratamientoTemporal
        esaReserTempoTotal.Intervalo = seriePiezo.Intervalo
        esaReserTempoTotal.Nombre = seriePiezo.Nombre
        esaReserTempoTotal.FechaInicio = seriePiezo.FechaInicio
        esaReserTempoTotal.Unidades = "hm³"

        ' nCotaSup holds RESERVA_MAX and is passed as the upper clamp in cota2ReservasAux.
        nCotaSup = CType(laFilaClave("RESERVA_MAX"), Single)
        nCotaperf = CType(laFilaClave("NPL"), Single)
        TablaAmiLaContraria = laFilaClave("TABLA_LLENADO").ToString

        ' Ascending level order is what cota2ReservasAux relies on to search and interpolate.
        criterio = "SELECT * FROM " & TablaAmiLaContraria & " ORDER BY [NPIEZOMETRO_msnm];"
        laTablaTablaLlenado = funGene.funADO.SacaTabla(miConex, criterio)
        If Not laTablaTablaLlenado Is Nothing AndAlso laTablaTablaLlenado.Rows.Count > 2 Then
            ReDim vCota(laTablaTablaLlenado.Rows.Count - 1)
            ReDim vReser(laTablaTablaLlenado.Rows.Count - 1)
            i = 0
            For Each laFila As DataRow In laTablaTablaLlenado.Rows
                ' A row whose level or reserve fails to convert is skipped without moving i, so
                ' the arrays hold only the valid rows, packed together.
                Try
                    vCota(i) = CType(laFila.Item(NPIEZOMETRO_MSNM), Single)
                    vReser(i) = CType(laFila.Item(RESERVA_hm3), Single)
                    i = i + 1
                Catch ex As Exception
                End Try
            Next

            Dim nUBpodria As Integer
            nUBpodria = i - 1

            If nUBpodria > 2 Then
                ' Trims the unused tail left by skipped rows.
                ReDim Preserve vCota(nUBpodria)
                ReDim Preserve vReser(nUBpodria)

                ' Reserve at the NPL level: if NPL maps to 12 hm³ and a month's level maps to 40
                ' hm³, the useful reserve for that month is 28. For total reserve, the offset is
                ' set to 0.
                nReserveFina = cota2ReservasAux(nCotaperf, vCota, vReser, nCotaSup, 0)
                If bReserTotal Then
                    nReserveFina = 0
                End If

                For i = 1 To seriePiezo.NumeroDatos
                    valSeci = seriePiezo.valor(i)
                    ' Null months keep the null marker instead of being converted.
                    If Not valSeci = seriePiezo.ValorNulo Then
                        valSeci = cota2ReservasAux(valSeci, vCota, vReser, nCotaSup, nReserveFina)
                    End If
                    vLosDatosNuevos(i) = valSeci
                Next i
                esaReserTempoTotal.insertarDatosVector(vLosDatosNuevos)
                Return esaReserTempoTotal
            End If
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' Turns one level into a reserve by linear interpolation on the ascending arrays. Below the
    ''' first level it extrapolates from index 0 and the first higher level, above the last level
    ''' from the last index and the nearest lower level, and inside the range EnMatrizOrden gives an
    ''' exact index or leaves iii and ii for interpolation. The result is then reduced by nResMin
    ''' when that is positive and clamped to 0..nResMax.
    ''' </summary>
    Private Function cota2ReservasAux(ByVal nValor As Single, ByVal aCotas() As Single, _
                                   ByVal aReser() As Single, ByVal nResMax As Single, _
                                   ByVal nResMin As Single) As Single

        Dim nTotalRegis As Integer
        Dim i, ii, iii As Integer
        Dim bSeEncuentra As Boolean

        nTotalRegis = UBound(aCotas)

        bSeEncuentra = False
        iii = 0
        ii = nTotalRegis
        ' Levels 100, 110 and 120 with reserves 0, 5 and 15 and a value of 95: iii is 0 and ii is
        ' 1, so 0 + (−5)·5/10 = −2.5, which the clamp below turns into 0.
        If nValor < aCotas(0) Then
            For i = 1 To nTotalRegis
                ii = i
                If aCotas(i) > aCotas(0) Then
                    Exit For
                End If
            Next i
        ElseIf nValor > aCotas(nTotalRegis) Then
            For i = nTotalRegis - 1 To 0 Step -1
                iii = i
                If aCotas(nTotalRegis) > aCotas(i) Then
                    Exit For
                End If
            Next i
        Else
            ' A returned index above -1 means an exact level match, whose reserve is used
            ' directly.
            i = funGene.funMatriz.EnMatrizOrden(aCotas, nValor, iii, ii)
            If i > -1 Then
                nValor = aReser(i)
                bSeEncuentra = True
            End If
        End If
        If Not bSeEncuentra Then
            ' Between levels 110 and 120 with reserves 5 and 15, a level of 115 gives 5 + 5·10/10
            ' = 10 hm³.
            nValor = aReser(iii) + (nValor - aCotas(iii)) * (aReser(ii) - aReser(iii)) / (aCotas(ii) - aCotas(iii))
        End If
        If nResMin > 0 Then
            nValor = nValor - nResMin
        End If
        ' A value of 10 with nResMin 12 becomes −2 and is clamped to 0; anything above RESERVA_MAX
        ' is capped there.
        nValor = funGene.funMates.fMax(0, funGene.funMates.fMin(nValor, nResMax))
        Return nValor
    End Function


    ''' <summary>
    ''' Reads the TE_&lt;C_ACU&gt; table of every aquifer in ACUIFEROS, once for the RT column and
    ''' once for RU, and charts the results. laListaSeriesUtil receives the series read with True
    ''' (RT), and laListaSeriesTotal those read with False (RU).
    ''' </summary>
    Private Sub Button_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_5.Click

        Dim laTabla As DataTable
        Dim criterio As String
        Dim laFila As DataRow
        Dim miConex As System.Data.OleDb.OleDbConnection
        Dim esaSerieReser As clsSerieDatosTempo
        Dim NomSerReservas As String
        Dim deboCortar As Boolean
        Dim laListaSeriesUtil, laListaSeriesTotal As ArrayList
        Dim loEspero As braraZo.frmBarraProgreso
        Dim nSector, nTotSectores As Integer
        Dim nPorcen As Integer
        Dim nomAcuifero As String

        If Not funDeclara.controlConexionBD Then
            Exit Sub
        End If

        miConex = funGene.funADO.creaConexion(funAcaro.oArchiLlena.NombreCompleto, 0, "")
        '
        ' Captación del pleno de acuiferos
        '
        If Not miConex Is Nothing Then
            criterio = "SELECT * FROM ACUIFEROS ORDER BY ACUIFERO;"
            laTabla = funGene.funADO.SacaTabla(miConex, criterio)
            If Not laTabla Is Nothing AndAlso laTabla.Rows.Count > 0 Then
                loEspero = New braraZo.frmBarraProgreso
                With loEspero
                    .Titulo = "Elaborando series de evolución de recursos..."
                    .Aviso = "Elaborando series de evolución de recursos..."
                    .BarraAvance = 0
                    .BarraRotulo = "0 %"
                    .Show()
                End With

                nSector = 0
                nTotSectores = laTabla.Rows.Count
                laListaSeriesUtil = New ArrayList
                laListaSeriesTotal = New ArrayList
                For Each laFila In laTabla.Rows

                    Application.DoEvents()
                    If loEspero.CortaYa Then Exit For
                    nSector = nSector + 1
                    loEspero.Aviso = laFila("ACUIFERO").ToString

                    ' This pass covers the whole bar: aquifer 5 of 20 gives 25 %.
                    nPorcen = funGene.funMates.fMax(0, funGene.funMates.fMin(CInt(100 * (nSector / nTotSectores)), 100))
                    loEspero.BarraAvance = nPorcen
                    loEspero.BarraRotulo = nPorcen.ToString & " %"

                    nomAcuifero = laFila.Item("C_ACU").ToString
                    NomSerReservas = "TE_" & nomAcuifero
                    ' Only the aquifer's TE_<code> table is read here, not the per-sector tables;
                    ' when sacaSerieReser returns Nothing, that aquifer is left out of the list.
                    esaSerieReser = sacaSerieReser(miConex, NomSerReservas, True)
                    If Not esaSerieReser Is Nothing Then
                        ' Renamed to the bare code and tagged with the ACUIFEROS row before being
                        ' added to the chart list.
                        esaSerieReser.Nombre = nomAcuifero
                        esaSerieReser.Tag = laFila
                        laListaSeriesUtil.Add(esaSerieReser)
                    End If
                    esaSerieReser = Nothing

                    esaSerieReser = sacaSerieReser(miConex, NomSerReservas, False)
                    If Not esaSerieReser Is Nothing Then
                        esaSerieReser.Nombre = nomAcuifero
                        esaSerieReser.Tag = laFila
                        laListaSeriesTotal.Add(esaSerieReser)
                    End If
                    esaSerieReser = Nothing

                Next
                Application.DoEvents()
                loEspero.Aviso = funGene.funDeclara.APLI_GENE_AVISO102
                deboCortar = loEspero.CortaYa
                loEspero.cerrarMe()
                loEspero = Nothing
                ' Charts open only if the user did not cancel and both lists hold at least one
                ' series.
                If Not deboCortar And laListaSeriesUtil.Count > 0 And laListaSeriesTotal.Count > 0 Then
                    '
                    ' Visualizar las series
                    '
                    If fVerGrafi Is Nothing OrElse fVerGrafi.IsDisposed Then
                        fVerGrafi = frmVerGraficos.Instance(laListaSeriesUtil, laListaSeriesTotal)
                        Me.AddOwnedForm(fVerGrafi)
                    Else
                        fVerGrafi.cargaSeries(laListaSeriesUtil, laListaSeriesTotal)
                    End If
                    fVerGrafi.Show()
                End If

            End If
        End If

    End Sub


    ''' <summary>
    ''' Loads a FECHA-ordered table into a monthly reserve series that starts at the first row's
    ''' date, taking RT when bReserTotal is true and RU otherwise. Rows that fail to convert are
    ''' skipped by the inner Try. An exception from the outer block, such as a failed query, makes
    ''' the function return Nothing.
    ''' </summary>
    Private Function sacaSerieReser(ByVal miConex As System.Data.OleDb.OleDbConnection, _
                                    ByVal sNombreTabla As String, _
                                    ByVal bReserTotal As Boolean) As clsSerieDatosTempo
        Dim criterio As String
        Dim laTabla As DataTable
        Dim laFecha As Date
        Dim nReser As Single
        Dim laFila As DataRow
        Dim esaSerieOut As clsSerieDatosTempo = Nothing
        Dim esaReserTempoTotal As clsSerieDatosTempo

        Try
            criterio = "SELECT * FROM " & sNombreTabla & " ORDER BY FECHA;"
            laTabla = funGene.funADO.SacaTabla(miConex, criterio)
            If Not laTabla Is Nothing AndAlso laTabla.Rows.Count > 0 Then
                laFecha = CType(laTabla.Rows(0).Item("FECHA"), Date)

                '
                ' Crear serie temporal para las reservas
                '
                esaReserTempoTotal = New clsSerieDatosTempo
                esaReserTempoTotal.TipoSerieTemporal = Tipo_Serie_Temporal.Otra
                esaReserTempoTotal.TipoValor = TipoValorSerie.VALOR_TIPO_Reserva
                esaReserTempoTotal.TratamientoTemporal = Tratamiento_Temporal.Mensual
                esaReserTempoTotal.Intervalo = 1
                esaReserTempoTotal.Nombre = sNombreTabla
                esaReserTempoTotal.FechaInicio = laFecha
                esaReserTempoTotal.Unidades = "hm³"
                esaSerieOut = esaReserTempoTotal
                For Each laFila In laTabla.Rows
                    Try
                        laFecha = CType(laFila.Item("FECHA"), Date)
                        If bReserTotal Then
                            nReser = CType(laFila.Item("RT"), Single)
                        Else
                            nReser = CType(laFila.Item("RU"), Single)
                        End If
                        ' Values are placed by their own date, so missing months in the table
                        ' leave gaps in the series.
                        esaSerieOut.insertarDatos(laFecha, nReser)
                    Catch ex As Exception
                    End Try
                Next
            End If
        Catch ex As Exception
            esaSerieOut = Nothing
        End Try
        Return esaSerieOut
    End Function

    ''' <summary>
    ''' Closing the director closes this window too.
    ''' </summary>
    Private Sub fDirec_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles fDirec.FormClosing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Raised when the director moves; the window moves back directly beneath it, as in Load.
    ''' </summary>
    Private Sub fDirec_MeHeMovido() Handles fDirec.MeHeMovido
        Dim unPunto As System.Drawing.Point

        unPunto = fDirec.Location
        Me.Location = New Point(unPunto.X, unPunto.Y + fDirec.Height)
    End Sub
End Class
