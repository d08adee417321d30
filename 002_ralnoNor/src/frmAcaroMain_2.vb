' A tool form docked under a director form that turns per-aquifer groundwater level series into
' monthly total and usable reserve series, stores them in the fill database and later reads them
' back for charting. Instance keeps one live copy. Load and the director's move event pin it just
' below the director, and closing the director closes it. btn_2 writes tables named TE_<code>, or
' TE_<code>_<sector> for the sum, with FECHA, RT and RU columns. btn_3 reads tables by those names
' through sacaSerieReser, so its charts can only show what btn_2 (or another writer) has stored.
Imports System.Data.OleDb

Public Class frmAcaroMain_2
    Inherits braraZo.ctlFormRelleno

#Region "Declaraciones"

    ''' <summary>
    ''' Shared slot for the single live form; Instance refills it only when it is empty or the form
    ''' held there has been disposed.
    ''' </summary>
    Private Shared ChildInstance As frmAcaroMain_2 = Nothing

    Public WithEvents fDirec As brimeTec.frmDirector
    ''' <summary>
    ''' Chart viewer reused across btn_3 clicks; it is created again only when it is Nothing or
    ''' disposed.
    ''' </summary>
    Private WithEvents fVerGrafi As frmVerGraficos
    Public WithEvents fGrafi As funTrasero.frmGrafico

    Private _miFormularioVista As brimeTec.clsVista

    Private bMeMeto As Boolean 'para controlar el evento de cambio de tamaño del director
    Private elToolTip As ToolTip

    ''' <summary>
    ''' Default culture name, overwritten in Load with the library language before Establecer_Idioma
    ''' runs.
    ''' </summary>
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Sets the thread UI culture before reading resources, so GetString resolves the captions for
    ''' that culture. Any failure, such as an unknown culture name or a missing resource, is passed
    ''' to idiomaError with the culture name. Captions already assigned before the failure keep
    ''' their new text.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Dim sRecurso As New Resources.ResourceManager(GetType(frmAcaroMain_2))

            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = sRecurso.GetString("titulo")

            btn_0.Text = sRecurso.GetString("btn_0")
            btn_1.Text = sRecurso.GetString("btn_1")
            btn_2.Text = sRecurso.GetString("btn_2")
            btn_3.Text = sRecurso.GetString("btn_3")
        Catch
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

    Public Property miFormularioVista() As brimeTec.clsVista
        Get
            Return _miFormularioVista
        End Get
        Set(ByVal value As brimeTec.clsVista)
            _miFormularioVista = value
        End Set
    End Property

#End Region '---------------------------------------------------------------------------------------------

#Region "Creación"

	''' <summary>
	''' Stores the view and director, then registers this form as owned by the director's owner so
	''' it stays above that owner and is minimized and closed with it; the director must therefore
	''' have an Owner when this runs.
	''' </summary>
	Public Sub New(ByVal oVista As brimeTec.clsVista, ByVal eseDirec As brimeTec.frmDirector)
		' Llamada necesaria para el diseñador.
		InitializeComponent()

		' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _miFormularioVista = oVista
        Me.fDirec = eseDirec

        eseDirec.Owner.AddOwnedForm(Me)
    End Sub

    ''' <summary>
    ''' Returns the one live form, creating it only when none exists or the previous one was
    ''' disposed. When an existing form is reused, the arguments passed here are ignored and the
    ''' first view and director stay. The form is only brought to front, so the caller still has to
    ''' show it.
    ''' </summary>
    Public Shared Function Instance(ByVal oVista As brimeTec.clsVista, _
                                    ByVal eseDirec As brimeTec.frmDirector) As frmAcaroMain_2
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmAcaroMain_2(oVista, eseDirec)
        End If

        ChildInstance.BringToFront()

        Return ChildInstance
    End Function
#End Region '------------------------------------------------------------------------------------------

#Region "Lectura de datos"
    Public Function DaButi() As Boolean
        Dim bResul As Boolean = True

       
        Return bResul
    End Function
#End Region '----------------------------------------------------------------------------------------


#Region "Control del formulario"
    Private Sub iniFormu()
    End Sub
#End Region '----------------------------------------------------------------------------------------

#Region "Funciones de elaboración"
#End Region '----------------------------------------------------------------------------------------

#Region "Control de eventos"

    ''' <summary>
    ''' Reads a reserve table (FECHA, RT, RU) in date order and builds a monthly series in hm³ with
    ''' interval 1, starting at the first row's date and named after the table. bReserTotal picks
    ''' the RT column over RU. Returns Nothing when the query yields no table or no rows, or when
    ''' anything outside the row loop fails. Example: rows Jan 2000 RT 12.5 and Feb 2000 RT 13 give
    ''' a series starting Jan 2000 with values 12.5 and 13.
    ''' </summary>
    Private Function sacaSerieReser(ByVal miConex As OleDbConnection, _
                                   ByVal sNombreTabla As String, _
                                   ByVal bReserTotal As Boolean) As funTrasero.clsSerieDatosTempo

        Dim sCon As String
        Dim dFecha As Date
        Dim serieFinal As funTrasero.clsSerieDatosTempo = Nothing

        Try
            sCon = "SELECT * " & _
                   "FROM " & sNombreTabla & _
                   " ORDER BY FECHA;"

            Dim laTT As DataTable

            laTT = funGene.funADO.SacaTabla(miConex, sCon)

            If Not laTT Is Nothing AndAlso laTT.Rows.Count > 0 Then
                Dim fDato As Single
                Dim oReg As DataRow

                ' The start date comes from the first row, which is only the earliest because of
                ' ORDER BY FECHA.
                dFecha = laTT.Rows(0).Item("FECHA")

                serieFinal = New funTrasero.clsSerieDatosTempo
                With serieFinal
                    .TipoSerieTemporal = funTrasero.funDeclara.Tipo_Serie_Temporal.Otra
                    .TipoValor = funTrasero.funDeclara.TipoValorSerie.VALOR_TIPO_Reserva
                    .TratamientoTemporal = funTrasero.funDeclara.Tratamiento_Temporal.mensual
                    .Intervalo = 1
                    .Nombre = sNombreTabla
                    .FechaInicio = dFecha
                    .Unidades = "hm³"
                End With

                For Each oReg In laTT.Rows
                    ' A row whose date or value cannot be converted, for example a null, is
                    ' skipped on its own, and the remaining rows are still inserted.
                    Try
                        dFecha = oReg.Item("FECHA")

                        If bReserTotal Then
                            fDato = oReg.Item("RT")
                        Else
                            fDato = oReg.Item("RU")
                        End If

                        serieFinal.insertarDatos(dFecha, fDato)

                    Catch ex As Exception

                    End Try

                Next

            End If
            
        Catch ex As Exception
            ' Any failure outside the row loop discards the partly built series, so callers only
            ' see a whole series or Nothing.
            serieFinal = Nothing

        End Try

        Return serieFinal
    End Function

    ''' <summary>
    ''' Opens the fill-tables dialog modally after the connection check. Its result is not used, and
    ''' the dialog is closed and disposed explicitly because ShowDialog does not dispose the form.
    ''' </summary>
    Private Sub btn_0_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles btn_0.Click

        If Not funDeclara.controlConexionBD Then Return

        Dim frmNue As New frmTablasLlenado

        If frmNue.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

        End If

        frmNue.Close()
        frmNue.Dispose()

    End Sub

    Private Sub btn_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_1.Click
        MessageBox.Show("Esta fase se hace con un Proyecto de Trasero")
    End Sub

    ''' <summary>
    ''' Lets the user pick aquifers that have a level file listed in INFO. For each chosen aquifer
    ''' it loads the daily level series, converts each one into total and usable reserve series, and
    ''' writes every total/usable pair into its own table. Work stops between aquifers and between
    ''' tables as soon as the progress bar reports a cancel.
    ''' </summary>
    Private Sub btn_2_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles btn_2.Click

        Dim aviso As String = ""
        Dim sCon As String
        Dim sCota As String = ""
        Dim bError As Boolean
        Dim miConex As OleDbConnection
        Dim delaV As DataTable
        Dim delaT As DataTable

        Dim sIDAcu As String
        Dim bEsSumaAcu As Boolean
        Dim iSectorAcu As Integer
        Dim oRegDelAcu As DataRow
        Dim oRegInfo As DataRow
        Dim oRegSector As DataRow

        Dim sNombreSerieCota As String = ""
        Dim sNombreSerieResView As String = ""
        Dim sArchiCota As String = ""

        Dim serieResTot As funTrasero.clsSerieDatosTempo
        Dim serieResUtil As funTrasero.clsSerieDatosTempo
        Dim serieCota As funTrasero.clsSerieDatosTempo

        If Not funDeclara.controlConexionBD Then Return

        ' The connection is opened on the current fill database file, and all queries and table
        ' writes below use it.
        miConex = funGene.funADO.creaConexion(funAcaro.oArchiLlena.NombreCompleto, 0, "")

        If Not miConex Is Nothing Then


            ' DISTINCT collapses the one-row-per-INFO-record result of the join into one row per
            ' aquifer, and the WHERE keeps only aquifers whose INFO has a non-empty level file
            ' name.
            sCon = "SELECT DISTINCT ACUIFEROS.C_ACU, ACUIFEROS.ACUIFERO, ACUIFEROS.SECTORES, ACUIFEROS.SUMA, ACUIFEROS.HECHO " & _
                    "FROM ACUIFEROS INNER JOIN INFO ON ACUIFEROS.C_ACU = INFO.C_ACU " & _
                    "WHERE (INFO.ARCHIVO_PIEZO<>"""");"

            delaT = funGene.funADO.SacaTabla(miConex, sCon)
            If Not delaT Is Nothing AndAlso delaT.Rows.Count > 0 Then

                Dim laLista As New frmListaAcuiferos("Genera evolución temporal de Reservas", delaT)
                If laLista.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Dim laBarra As New braraZo.frmBarraProgreso
                    With laBarra
                        .Titulo = "Cargando series temporales de piezometría..."
                        .Aviso = "Cargando series temporales de piezometría..."
                        .BarraAvance = 0  'inicialización forzada de la barra indicadora
                        .BarraRotulo = "0 %"
                        .Show()
                    End With

                    Dim iReg As Integer = 0
                    Dim iPorcen As Integer
                    Dim iReg2 As Integer
                    ' The loop covers only the rows the user selected in the list form, not every
                    ' row of the query.
                    Dim iLimiAcu As Integer = laLista.LaLista.Count
                    Dim listaSeriReserT As New List(Of funTrasero.clsSerieDatosTempo)
                    Dim listaSeriReserU As New List(Of funTrasero.clsSerieDatosTempo)
                    For Each oRegDelAcu In laLista.LaLista
                        'antes de nada limpiamos las listas auxiliares
                        listaSeriReserT.Clear()
                        listaSeriReserU.Clear()
                        'sacamos de la tabla INFO
                        'ArchivoPiezo y NombreEmbalse
                        ' de esta forma sólo se contemplan aquellos acuíferos 
                        'que tengan datos e archivo
                        Application.DoEvents()
                        If laBarra.CortaYa Then Exit For
                        'barra de progreso
                        iReg = iReg + 1
                        laBarra.Aviso = oRegDelAcu.Item("ACUIFERO").ToString
                        ' iReg is incremented first, so the last aquifer shows 100. Example:
                        ' aquifer 3 of 8 gives 37.5, which converts to the Integer 38.
                        iPorcen = (iReg / iLimiAcu) * 100
                        laBarra.BarraAvance = iPorcen
                        laBarra.BarraRotulo = iPorcen.ToString & " %"
                        sIDAcu = oRegDelAcu.Item("C_ACU").ToString
                        bEsSumaAcu = oRegDelAcu.Item("SUMA")
                        iReg2 = oRegDelAcu.Item("SECTORES")
                        ' The sector branch is taken only when SUMA is true and there is more than
                        ' one sector. Otherwise only the first INFO row for the aquifer is used,
                        ' whatever its sector.
                        If bEsSumaAcu And iReg2 > 1 Then
                            'el embalse equivalente esta sectorizado

                            sCon = "SELECT C_ACU, SECTOR " & _
                                    "FROM SECTORES " & _
                                    "WHERE C_ACU = '" & sIDAcu.Replace("'", "''") & "' " & _
                                    "ORDER BY SECTOR;"
                            delaT = funGene.funADO.SacaTabla(miConex, sCon)
                            'sacamos la serie de cota en cada sector
                            'las convertimos en series de reservas totales y utiles
                            If Not delaT Is Nothing AndAlso delaT.Rows.Count > 0 Then

                                ' Starting at the extreme dates lets the first fMin and fMax take
                                ' the series' own dates. The pair ends as the union span of all
                                ' sectors. Example: sectors covering 1990–2000 and 1995–2010 give
                                ' 1990–2010.
                                Dim dFecIniUni As Date = Date.MaxValue
                                Dim dFecFinUni As Date = Date.MinValue
                                Dim laListaCota As New List(Of funTrasero.clsSerieDatosTempo)

                                For Each oRegSector In delaT.Rows

                                    iSectorAcu = oRegSector.Item("SECTOR")
                                    sCon = "SELECT * " & _
                                             "FROM INFO " & _
                                             "WHERE C_ACU = '" & sIDAcu.Replace("'", "''") & _
                                             "' AND SECTOR = " & iSectorAcu.ToString & _
                                             ";"
                                    delaV = funGene.funADO.SacaTabla(miConex, sCon)

                                    If Not delaV Is Nothing AndAlso delaV.Rows.Count > 0 Then
                                        ' Only the first INFO row for the sector is used; a sector
                                        ' with no INFO row or an empty file name is skipped.
                                        oRegInfo = delaV.Rows(0)

                                        If oRegInfo.Item("ARCHIVO_PIEZO").ToString <> "" Then
                                            'leemos las series de codigo: TE_ACUxx
                                            sNombreSerieCota = "TE_" & sIDAcu & "_" & iSectorAcu.ToString

                                            sArchiCota = funAcaro.dirSeries & oRegInfo.Item("ARCHIVO_PIEZO").ToString
                                            ' The file name from INFO is appended to the series
                                            ' folder, and the file is read only if buscaDir finds
                                            ' it.
                                            If funGene.funGene.buscaDir(sArchiCota, FileAttribute.Normal) <> "" Then

                                                serieCota = New funTrasero.clsSerieDatosTempo(New funGene.clsArchivo(sArchiCota, "", "", ""))
                                                'comprobamos que la serie sea un Serie Temporal Agregada de Medios Diarios
                                                'interpolado
                                                If Not serieCota Is Nothing AndAlso _
                                                            serieCota.NumeroDatosBuenos > 0 AndAlso _
                                                            serieCota.TipoSerieTemporal = funTrasero.funDeclara.Tipo_Serie_Temporal.Piezometría AndAlso _
                                                            serieCota.TratamientoTemporal = funTrasero.funDeclara.Tratamiento_Temporal.diario Then

                                                    serieCota.Nombre = sNombreSerieCota
                                                    ' The INFO row travels with the series in Tag.
                                                    serieCota.Tag = oRegInfo

                                                    dFecIniUni = funGene.funMates.fMin(dFecIniUni, serieCota.FechaInicio)
                                                    dFecFinUni = funGene.funMates.fMax(dFecFinUni, serieCota.FechaFinal)

                                                    laListaCota.Add(serieCota)

                                                End If
                                                ' Cleared so a later sector whose file is missing
                                                ' cannot reuse this series.
                                                serieCota = Nothing
                                            End If
                                        End If
                                    End If

                                Next
                                'aquí tengo las dos listas: de series de reserva de los sectores
                                'y de series de cota de los sectores
                                'ahora ya podemos sumar las reservas 

                                If laListaCota.Count > 0 Then
                                    'uniformizamos todas las series

                                    Dim serieCota2 As funTrasero.clsSerieDatosTempo
                                    Dim serieResT As funTrasero.clsSerieDatosTempo
                                    Dim serieResU As funTrasero.clsSerieDatosTempo

                                    ' Each accepted level series is converted twice, total then
                                    ' usable. A conversion that returns Nothing drops that level
                                    ' series from both lists, so the two lists stay paired.
                                    For Each serieCota In laListaCota
                                        serieCota2 = funAcaro.cota2Reservas(serieCota, miConex, True)
                                        serieResU = funAcaro.cota2Reservas(serieCota, miConex, False)
                                        If Not serieCota2 Is Nothing AndAlso Not serieResU Is Nothing Then
                                            listaSeriReserT.Add(serieCota2)
                                            listaSeriReserU.Add(serieResU)
                                        End If
                                        serieCota2 = Nothing
                                        serieResU = Nothing
                                    Next
                                    'las sumamos
                                    serieResT = funTrasero.funSeries.sumaSeries(listaSeriReserT, dFecIniUni, dFecFinUni)
                                    serieResU = funTrasero.funSeries.sumaSeries(listaSeriReserU, dFecIniUni, dFecFinUni)
                                    If Not serieResT Is Nothing AndAlso Not serieResU Is Nothing Then
                                        serieResT.Nombre = "TE_" & sIDAcu
                                        listaSeriReserT.Add(serieResT)
                                        serieResU.Nombre = "TE_" & sIDAcu
                                        listaSeriReserU.Add(serieResU)
                                    End If
                                    serieResT = Nothing
                                    serieResU = Nothing

                                End If

                            End If
                        Else
                            'el acuífero no está sectorizado
                            'solo chequeamos el sector 0
                            sCon = "SELECT * " & _
                                       "FROM INFO " & _
                                       "WHERE C_ACU = '" & sIDAcu.Replace("'", "''") & _
                                       "' ;"
                            delaV = funGene.funADO.SacaTabla(miConex, sCon)

                            If Not delaV Is Nothing AndAlso delaV.Rows.Count > 0 Then
                                oRegInfo = delaV.Rows(0)

                                If oRegInfo.Item("ARCHIVO_PIEZO").ToString <> "" Then
                                    'leemos las series de codigo: TE_ACUxx
                                    sNombreSerieCota = "TE_" & sIDAcu

                                    sArchiCota = funAcaro.dirSeries & oRegInfo.Item("ARCHIVO_PIEZO").ToString
                                    If funGene.funGene.buscaDir(sArchiCota, FileAttribute.Normal) <> "" Then

                                        serieCota = New funTrasero.clsSerieDatosTempo(New funGene.clsArchivo(sArchiCota, "", "", ""))
                                        'comprobamos que la serie sea un Serie Temporal Agregada de Medios Diarios
                                        'interpolado
                                        If Not serieCota Is Nothing AndAlso _
                                                    serieCota.NumeroDatosBuenos > 0 AndAlso _
                                                    serieCota.TipoSerieTemporal = funTrasero.funDeclara.Tipo_Serie_Temporal.Piezometría AndAlso _
                                                    serieCota.TratamientoTemporal = funTrasero.funDeclara.Tratamiento_Temporal.diario Then

                                            serieCota.Nombre = sNombreSerieCota
                                            serieCota.Tag = oRegInfo

                                            'aqui mismo convertimos la serie de cota en reservas
                                            Dim serieCota2 As funTrasero.clsSerieDatosTempo
                                            Dim serieResU As funTrasero.clsSerieDatosTempo

                                            ' Converted right away, as in the sector branch; a
                                            ' pair is kept only when both conversions succeed.
                                            serieCota2 = funAcaro.cota2Reservas(serieCota, miConex, True)
                                            serieResU = funAcaro.cota2Reservas(serieCota, miConex, False)
                                            If Not serieCota2 Is Nothing AndAlso Not serieResU Is Nothing Then
                                                listaSeriReserT.Add(serieCota2)
                                                listaSeriReserU.Add(serieResU)
                                            End If
                                            serieCota2 = Nothing
                                            serieResU = Nothing
                                        End If

                                        serieCota = Nothing
                                    End If

                                End If
                            End If
                        End If
                        Application.DoEvents()
                        ' The cancel flag read here decides whether this aquifer's tables are
                        ' written at all.
                        bError = laBarra.CortaYa

                        delaT = Nothing


                        ' Tables are written only when there was no cancel and both lists have
                        ' entries. The lists have equal length because every Add is done in pairs.
                        If Not bError And listaSeriReserT.Count > 0 And listaSeriReserU.Count > 0 Then
                            'ya tenemos todas las series de cota de los sectores y las pasamos
                            'a series de reservas
                            Dim ssFecha As Date
                            Dim iLimiSB As Integer = listaSeriReserT.Count

                            ' Column definition used for every reserve table: a required date and
                            ' two single-precision values.
                            sCota = "[FECHA] datetime not NULL," & _
                                    "[RT] real NULL," & _
                                    "[RU] real NULL"

                            ' Index i pairs each total series with the usable series converted
                            ' from the same level series.
                            For i As Integer = 0 To iLimiSB - 1

                                serieResTot = listaSeriReserT(i)
                                serieResUtil = listaSeriReserU(i)
                                Application.DoEvents()
                                If laBarra.CortaYa Then Exit For

                                sNombreSerieResView = serieResTot.Nombre
                                'si la tabla existe la borramos antes de crearla
                                bError = True
                                If funGene.funADO.existeTabla(miConex, sNombreSerieResView) Then

                                    bError = funGene.funADO.borraTabla(miConex, sNombreSerieResView)

                                End If
                                If bError Then

                                    If funGene.funADO.creaTabla(miConex, sNombreSerieResView, sCota) Then

                                        sCon = "SELECT * " & _
                                                "FROM " & sNombreSerieResView & _
                                                " ORDER BY FECHA;"
                                        ' The command builder derives the INSERT from this SELECT.
                                        ' Filling from the new, empty table gives laTT the FECHA,
                                        ' RT and RU columns without any rows.
                                        Dim miAdapta As OleDbDataAdapter = New OleDbDataAdapter(sCon, miConex)
                                        Dim sqlBuilder As OleDbCommandBuilder = New OleDbCommandBuilder(miAdapta)
                                        miAdapta.InsertCommand = sqlBuilder.GetInsertCommand()

                                        Dim laTT As New DataTable
                                        miAdapta.Fill(laTT)

                                        ' Dates start at the total series' start and advance one
                                        ' month per index. Usable values are read at the same
                                        ' index, so the two series are taken to share start and
                                        ' length. Example: start 15 Jan 2001 gives index 3 the
                                        ' date 15 Mar 2001.
                                        ssFecha = serieResTot.FechaInicio
                                        Dim fDato As Single
                                        Dim fDato2 As Single
                                        Dim oReg2 As DataRow

                                        For iin As Integer = 1 To serieResTot.NumeroDatos
                                            fDato = serieResTot.valor(iin)
                                            fDato2 = serieResUtil.valor(iin)
                                            ' A month where either value equals its series' null
                                            ' marker is left out. The date still advances, so
                                            ' later rows keep their correct months.
                                            If fDato <> serieResTot.ValorNulo AndAlso fDato2 <> serieResUtil.ValorNulo Then
                                                oReg2 = laTT.NewRow
                                                oReg2.Item("FECHA") = ssFecha
                                                oReg2.Item("RT") = fDato
                                                oReg2.Item("RU") = fDato2
                                                laTT.Rows.Add(oReg2)
                                                oReg2 = Nothing
                                            End If
                                            ssFecha = ssFecha.AddMonths(1)
                                        Next

                                        ' Update inserts all the new rows at once. A failure only
                                        ' shows the table name, and the loop moves on to the next
                                        ' series.
                                        Try
                                            miAdapta.Update(laTT)
                                        Catch ex As Exception
                                            MessageBox.Show(sNombreSerieResView)
                                        End Try

                                        laTT = Nothing


                                    End If

                                End If
                            Next

                            Application.DoEvents()
                            bError = laBarra.CortaYa
                        End If

                    Next

                    ' The bar is closed whether every aquifer was processed or the loop stopped on
                    ' a cancel.
                    laBarra.cerrarMe()
                    laBarra = Nothing
                End If
                ' The list form is closed and disposed whether the user accepted it or not.
                laLista.Close()
                laLista.Dispose()

            End If

            delaT = Nothing
        End If
        miConex = Nothing

    End Sub

    ''' <summary>
    ''' For every aquifer, not a selection, reads the stored reserve tables back: the aquifer table
    ''' first, then one per sector when SUMA is set. The total and usable series are collected into
    ''' two lists and shown in the chart viewer unless the run was cancelled.
    ''' </summary>
    Private Sub btn_3_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles btn_3.Click

        If Not funDeclara.controlConexionBD Then Return

        Dim miConex As OleDbConnection
        Dim sCon As String

        miConex = funGene.funADO.creaConexion(funAcaro.oArchiLlena.NombreCompleto, 0, "")

        If Not miConex Is Nothing Then
            ' NOMBRE is used only for the progress text; C_ACU builds the table names and SUMA
            ' picks the sector path.
            sCon = "SELECT ACUIFERO AS NOMBRE, C_ACU, SUMA " & _
                    "FROM ACUIFEROS " & _
                    "ORDER BY ACUIFERO;"

            Dim laCon As DataTable
            laCon = funGene.funADO.SacaTabla(miConex, sCon)
            If Not laCon Is Nothing AndAlso laCon.Rows.Count > 0 Then

                Dim laSubCon As DataTable
                Dim oReg As DataRow
                Dim oRegBase As DataRow
                Dim sCodiAcu As String
                Dim sCodiNom As String
                Dim sCodiVar As String
                Dim serieDeTrabajo As funTrasero.clsSerieDatosTempo

                Dim laBarra As New braraZo.frmBarraProgreso
                With laBarra
                    .Titulo = "Elaborando series de evolución de recursos..."
                    .Aviso = "Elaborando series de evolución de recursos..."
                    .BarraAvance = 0  'inicialización forzada de la barra indicadora
                    .BarraRotulo = "0 %"
                    .Show()
                End With

                Dim iReg As Integer = 0
                Dim iPorcen As Integer
                Dim iReg2 As Integer
                Dim iLimiiReg As Integer = 0
                Dim bError As Boolean
                Dim iLimiAcu As Integer = laCon.Rows.Count
                Dim listaseriesT As New ArrayList
                Dim listaseriesU As New ArrayList
                For Each oReg In laCon.Rows
                    Application.DoEvents()
                    If laBarra.CortaYa Then
                        Exit For
                    End If
                    'barra de progreso
                    iReg = iReg + 1
                    laBarra.Aviso = oReg.Item("NOMBRE").ToString
                    iPorcen = 100 * (iReg / iLimiAcu)
                    ' The percentage is clamped to the range 0–100 before it reaches the bar.
                    iPorcen = funGene.funMates.fMax(0, funGene.funMates.fMin(iPorcen, 100))
                    laBarra.BarraAvance = iPorcen
                    laBarra.BarraRotulo = iPorcen.ToString & " %"
                    sCodiAcu = oReg.Item("C_ACU").ToString
                    'valor inicial de reg2
                    iReg2 = 0
                    iLimiiReg = 0
                    'si es de mas de un sector ya sabemos que le toca la lista con los sectores
                    If oReg.Item("SUMA") Then
                        'embalse sectorizado
                        'leemos cuantos sectores hay
                        sCon = "SELECT ACUIFEROS.C_ACU, SECTORES.SECTOR, ACUIFEROS.ACUIFERO, SECTORES.REGION, ACUIFEROS.SUMA, ACUIFEROS.ACUIFERO + ' (' + " & _
                            " SECTORES.REGION  + ')' AS NOMBRE " & _
                            "FROM ACUIFEROS INNER JOIN SECTORES ON ACUIFEROS.C_ACU = SECTORES.C_ACU " & _
                            "WHERE (((ACUIFEROS.C_ACU)='" & sCodiAcu.Replace("'", "''") & "')) " & _
                            "ORDER BY SECTORES.SECTOR;"
                        laSubCon = funGene.funADO.SacaTabla(miConex, sCon)
                        If Not laSubCon Is Nothing AndAlso laSubCon.Rows.Count > 0 Then
                            iReg2 = laSubCon.Rows.Count
                        End If
                    Else
                        laSubCon = Nothing
                    End If

                    'el acuífero no tiene lista de sectores
                    'un único samo
                    sCodiVar = "TE_" & sCodiAcu
                    sCodiNom = sCodiAcu
                    oRegBase = Nothing
                    'chequeamos el que haya al principio y en cada sector
                    Do
                        serieDeTrabajo = sacaSerieReser(miConex, sCodiVar, True)
                        If Not serieDeTrabajo Is Nothing Then
                            serieDeTrabajo.Nombre = sCodiNom
                            If oRegBase Is Nothing Then
                                serieDeTrabajo.Tag = oReg
                            Else
                                serieDeTrabajo.Tag = oRegBase
                            End If

                            listaseriesT.Add(serieDeTrabajo)
                        End If

                        serieDeTrabajo = Nothing
                        serieDeTrabajo = sacaSerieReser(miConex, sCodiVar, False)
                        If Not serieDeTrabajo Is Nothing Then
                            serieDeTrabajo.Nombre = sCodiNom
                            If oRegBase Is Nothing Then
                                serieDeTrabajo.Tag = oReg
                            Else
                                serieDeTrabajo.Tag = oRegBase
                            End If

                            listaseriesU.Add(serieDeTrabajo)
                        End If

                        serieDeTrabajo = Nothing

                        ' iReg2 is only above zero when laSubCon was filled, so both tests agree;
                        ' the loop ends once every sector row has been used.
                        If iReg2 > 0 And Not laSubCon Is Nothing Then
                            oRegBase = laSubCon.Rows(iLimiiReg)
                            sCodiNom = sCodiAcu & "_" & oRegBase.Item("SECTOR").ToString
                            sCodiVar = "TE_" & sCodiNom
                            iLimiiReg = iLimiiReg + 1
                            iReg2 = iReg2 - 1
                        Else
                            Exit Do
                        End If
                    Loop
                Next
                Application.DoEvents()
                laBarra.Aviso = funGene.funDeclara.APLI_GENE_AVISO102
                ' The final cancel flag is read before the bar closes and decides whether anything
                ' is shown.
                bError = laBarra.CortaYa
                laBarra.cerrarMe()
                laBarra = Nothing

                If Not bError And listaseriesT.Count > 0 And listaseriesU.Count > 0 Then

                    ' A new viewer is created through its Instance and owned by this form. A live
                    ' viewer is reloaded with the new lists instead.
                    If fVerGrafi Is Nothing OrElse fVerGrafi.IsDisposed Then
                        fVerGrafi = frmVerGraficos.Instance(listaseriesT, listaseriesU)
                        Me.AddOwnedForm(fVerGrafi)
                    Else
                        fVerGrafi.cargaSeries(listaseriesT, listaseriesU)
                    End If

                    fVerGrafi.Show()

                End If

            End If

        End If

    End Sub

    Private Sub frmAcaroMain_2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Sets the language, then docks the form under the director at the director's width and a
    ''' fixed height of 245, before running the form setup calls.
    ''' </summary>
    Private Sub frmAcaroMain_2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        elToolTip = New ToolTip

        'establecemos el idioma
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        Me.Width = Me.fDirec.Width
        Me.Location = New Point(fDirec.Location.X, fDirec.Location.Y + fDirec.Height)
        Me.Height = 245
        bMeMeto = True

        iniFormu()

        DaButi()

    End Sub

    ''' <summary>
    ''' Closing the director closes this tool form too.
    ''' </summary>
    Private Sub fDirec_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles fDirec.FormClosing
        Me.Close()
    End Sub


    Private Sub fDirec_MeHeMovido() Handles fDirec.MeHeMovido
        'se usa para mantener activos los formularios de las herramientas.
        Me.Location = New Point(fDirec.Location.X, fDirec.Location.Y + fDirec.Height)
    End Sub

#End Region '--------------------------------------------------------------------------------------------


End Class
