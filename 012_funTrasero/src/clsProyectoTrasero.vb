' Keeps a project of temporal data series and the charts that draw them, together with the
' project's date range, time treatment, interval and date format, and saves and loads it as a
' tagged text file. Series and charts live in two ArrayLists. Every add goes through a name check
' that appends _1, _2… and sets a 1-based number, and every removal renumbers what is left. Saving
' runs grabaSeries first, which writes one .s_xml file per temporal series into a _Series_ folder
' beside the project, and only then writes the header, series blocks and chart blocks. Loading
' parses the same blocks in the same order, loads each series from its ORIGEN path and builds
' charts pointing at those series. The lists are replaced only after the whole file has been read.
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports funGene.funGene
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGene.funVectores
Imports funGene.funConstSist
Imports funGene.funDeclara
Imports funGene.funMsgBox
Imports funGDI.funGDI
Imports funGDI.funDeclara
Imports funGDI.funConst
Imports braraZo.braraZo
''' <summary>
''' The class inherits the file descriptor, name, description and change flag from
''' funGene.clsProyecto and fills in its save, load, clone and close overrides. The temporal
''' settings and the series list also serve as ITratamientoTempoConSeries, so other code can treat
''' the project like a single time series source.
''' </summary>
<Serializable()> Public Class clsProyectoTrasero
    Inherits funGene.clsProyecto
    Implements funDeclara.ITratamientoTempoConSeries

#Region "Declaraciones en INTERFACE funDeclara.ITratamientoTempoConSeries"
    Private _fechaInicio As Date
    Private _fechaFinal As Date
    ''' <summary>
    ''' The treatment is written to the project file as its integer value. Files below version 2.00
    ''' store it one lower, and ficheroLee adds one when it reads them.
    ''' </summary>
    Private oTratamientoTemp As funDeclara.Tratamiento_Temporal
    ''' <summary>
    ''' The Intervalo setter keeps this between 1 and 30. ficheroLee rejects a header interval
    ''' outside that range instead of clamping it.
    ''' </summary>
    Private numInter As Integer
    ''' <summary>
    ''' The date format is not written to the project file. After a load it keeps whatever
    ''' iniciaClase or an earlier assignment gave it.
    ''' </summary>
    Private _formatoFecha As String

    Public Property FechaFinal() As Date Implements ITratamientoTempo.FechaFinal
        Get
            Return Me._fechaFinal
        End Get
        Set(value As Date)
            ' A date outside the 1900–2100 range that InterCerrado checks is dropped silently and
            ' the old value stays. Callers get no sign that their value was refused.
            If funGene.funMates.InterCerrado(#1/1/1900#, value, #1/1/2100#) Then
                Me._fechaFinal = value
            End If
        End Set
    End Property
    Public Property FechaInicio() As Date Implements ITratamientoTempo.FechaInicio
        Get
            Return Me._fechaInicio
        End Get
        Set(value As Date)
            ' Same range rule as FechaFinal. The two dates are not checked against each other
            ' here; ficheroLee orders them with fMin and fMax before assigning.
            If funGene.funMates.InterCerrado(#1/1/1900#, value, #1/1/2100#) Then
                Me._fechaInicio = value
            End If
        End Set
    End Property

    Public Property FormatoFecha() As String Implements ITratamientoTempo.FormatoFecha
        Get
            Return Me._formatoFecha
        End Get
        Set(value As String)
            ' The pattern is tested by formatting the current time with it and parsing the result
            ' back with CDate. For example, "dd/MM/yyyy" yields text CDate can read, so it is
            ' kept. A pattern whose output CDate rejects throws and lands in the Catch.
            Try
                Dim t = CDate(Format(Now(), value))
            Catch ex As Exception
                ' On a rejected pattern, the stored format is rebuilt from the current
                ' TratamientoTemporal. So the treatment should be set before the format, as the
                ' third constructor does.
                Me._formatoFecha = funTrasero.formatoFecha(Me.TratamientoTemporal)
                Exit Property
            End Try
            Me._formatoFecha = value
        End Set
    End Property
    Public Property Intervalo() As Integer Implements ITratamientoTempo.Intervalo
        Get
            Return Me.numInter
        End Get
        Set(value As Integer)
            Me.numInter = value
            ' The value is clamped to 1..30. For example, 45 is stored as 30 and 0 or a negative
            ' value as 1.
            Me.numInter = funGene.funMates.fMax(1, funGene.funMates.fMin(value, 30))
        End Set
    End Property
    Public Property TratamientoTemporal() As funDeclara.Tratamiento_Temporal Implements funDeclara.ITratamientoTempo.TratamientoTemporal
        Get
            Return Me.oTratamientoTemp
        End Get
        Set(ByVal eTrato As funDeclara.Tratamiento_Temporal)
            ' Changing the treatment leaves _formatoFecha as it was. Only iniciaClase and the
            ' FormatoFecha fallback derive a format from the treatment.
            Me.oTratamientoTemp = eTrato
        End Set
    End Property
#End Region

    Public Function fechaUltimoDato() As Date Implements funDeclara.ITratamientoTempo.fechaUltimoDato
        ' The work is delegated to funTrasero.fechaUltimoDato, which receives the whole project
        ' with its series list.
        Return funTrasero.fechaUltimoDato(Me)
    End Function

    ''' <summary>
    ''' Holds clsSerieDatos objects. Code that needs temporal members casts an item to
    ''' clsSerieDatosTempo only after checking that its TipoSerie is Temporal. After every add or
    ''' remove, each IDE equals its position plus one.
    ''' </summary>
    <XmlArray("SeriesProyecto"), XmlArrayItem("Serie", GetType(clsSerieDatos))>
    Private misSeries As ArrayList
    ''' <summary>
    ''' Holds clsGrafico objects. Each chart's Index equals its position plus one, kept by
    ''' AddGrafico and renumeraGraficos.
    ''' </summary>
    <XmlArray("GraficosProyecto"), XmlArrayItem("Grafico", GetType(clsGrafico))>
    Private misGraficos As ArrayList

    ''' <summary>
    ''' If "Lluvia" is already present, a new series named "Lluvia" is renamed "Lluvia_1" and added.
    ''' The series is refused, with False, only when the name check comes back empty.
    ''' </summary>
    Public Function AddSerie(esaSerie As clsSerieDatosTempo) As Boolean Implements funDeclara.ITratamientoTempoConSeries.meteSerie
        ' Añade una Serie al ArrayList de Series, controlando posible nombre duplicado.
        Dim sNombre = Me.compruebaNombreSeries(esaSerie.Nombre)
        If sNombre <> "" Then
            ' Count+1 is taken before Add, giving the same 1-based number renumeraSeries would
            ' assign to the last item.
            esaSerie.IDE = Me.misSeries.Count + 1
            esaSerie.Nombre = sNombre
            Me.misSeries.Add(esaSerie)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' The return is a byte code, not a Boolean. It is 2 only when the file exists, the series
    ''' loads with a temporal type, and AddSerie accepts it. It is 1 when the series is built but
    ''' refused, or when a runtime error jumps to L0. Otherwise it is the code fExisteArchi gave
    ''' back.
    ''' </summary>
    Public Function AddSerie(oArchivo As funGene.clsArchivo) As Byte
        Dim sFilt As String = ""
        Dim serie As clsSerieDatosTempo
        Dim nRetor As Byte = 1

        On Error GoTo L0
        ' fExisteArchi is called with an empty filter. Only its result 2 leads to building a
        ' series from the file.
        nRetor = braraZo.funVarios.fExisteArchi(oArchivo, sFilt)
        If nRetor = 2 Then
            nRetor = 1
            serie = New clsSerieDatosTempo(oArchivo)
            ' A file that loads with type Ninguna is not added, and the method returns 1.
            If serie.TipoSerieTemporal <> Tipo_Serie_Temporal.Ninguna Then
                If Me.AddSerie(serie) Then
                    nRetor = 2
                End If
            End If
        End If
' On Error sends any runtime error here, returning whatever nRetor held at the moment of failure.
L0:
        Return nRetor
    End Function
    ''' <summary>
    ''' The same renaming rule as AddSerie applies. The result is True in every case; whether the
    ''' chart went in shows in CuentaGraficos.
    ''' </summary>
    Public Function AddGrafico(eseGrafico As clsGrafico) As Boolean
        ' Añade una Grafico al ArrayList de Graficos, controlando posible nombre duplicado.
        Dim sNombre = Me.compruebaNombreGrafis(eseGrafico.Nombre)
        If sNombre <> "" Then
            eseGrafico.Index = Me.misGraficos.Count + 1
            eseGrafico.Nombre = sNombre
            Me.misGraficos.Add(eseGrafico)
        End If
        Return True
    End Function
    <XmlIgnore()> Public ReadOnly Property CuentaGraficos As Integer
        Get
            Return Me.misGraficos.Count
        End Get
    End Property
    <XmlIgnore()> Public ReadOnly Property CuentaSeries As Integer Implements funDeclara.IConSeries.CuentaSeries
        Get
            Return Me.misSeries.Count
        End Get
    End Property
    ''' <summary>
    ''' The live list is returned. Items added or removed through it skip the name check and the
    ''' numbering kept by AddGrafico and RemoveGrafico.
    ''' </summary>
    <XmlIgnore()> Public ReadOnly Property EnumeraGraficos As ArrayList
        Get
            Return Me.misGraficos
        End Get
    End Property
    ''' <summary>
    ''' The live list is returned, so changes made through it skip compruebaNombreSeries and the IDE
    ''' numbering.
    ''' </summary>
    <XmlIgnore()> Public ReadOnly Property EnumeraSeries As ArrayList Implements funDeclara.IConSeries.EnumeraSeries
        Get
            Return Me.misSeries
        End Get
    End Property
    ''' <summary>
    ''' The loop does not stop at a refused series. The rest are still tried, and the False result
    ''' only says that at least one was left out.
    ''' </summary>
    Public Function meteSeries(laLista As Generic.List(Of clsSerieDatosTempo)) As Boolean Implements funDeclara.ITratamientoTempoConSeries.meteSeries
        ' Adds each series of the list as AddSerie does; True only when every one was added.
        Dim bTodas As Boolean = True
        For Each cSerie As clsSerieDatosTempo In laLista
            If Not Me.AddSerie(cSerie) Then bTodas = False
        Next
        Return bTodas
    End Function
    ''' <summary>
    ''' Only the series list is emptied; the charts stay. Their representations may still point at
    ''' series no longer in the list. ficheroEscribe then finds no position for those and leaves
    ''' them out of the file.
    ''' </summary>
    Public Sub iniciaSeries() Implements funDeclara.ITratamientoTempoConSeries.iniciaSeries
        Me.misSeries.Clear()
    End Sub
    ''' <summary>
    ''' Positions are 0-based while Index is 1-based. The chart with Index 3 is at position 2. An
    ''' index out of range, or an empty list, gives Nothing.
    ''' </summary>
    Public Function ItemGrafico(nIndex As Integer) As clsGrafico
        If Me.misGraficos.Count > 0 Then
            If funGene.funMates.InterCerrado(0, nIndex, Me.misGraficos.Count - 1) Then
                ' Índice contenido dentro del número de graficos.
                Return CType(Me.misGraficos(nIndex), clsGrafico)
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' The position comes from IndexOf, so it is -1 when the chart is not in the list.
    ''' </summary>
    Public Function ItemGrafico(eseGrafico As clsGrafico) As Integer
        ' Indica el Índice dentro de los ArrayLists.
        Dim nRetor As Integer = Me.misGraficos.IndexOf(eseGrafico)

        Return nRetor
    End Function
    ''' <summary>
    ''' Uses the same 0-based position rule as ItemGrafico: IDE 1 is position 0, and an out-of-range
    ''' index gives Nothing.
    ''' </summary>
    Public Function ItemSerie(nIndex As Integer) As clsSerieDatos
        If Me.misSeries.Count > 0 Then
            If funGene.funMates.InterCerrado(0, nIndex, Me.misSeries.Count - 1) Then
                ' Índice contenido dentro del número de series.
                Return CType(Me.misSeries(nIndex), clsSerieDatos)
            End If
        End If
        Return Nothing
    End Function
    Public Function ItemSerie(esaSerie As clsSerieDatos) As Integer
        ' Indica el Índice dentro de los ArrayLists.
        Dim nRetor As Integer = Me.misSeries.IndexOf(esaSerie)

        Return nRetor
    End Function
    ''' <summary>
    ''' ArrayList.Remove does nothing when the series is absent. The IDEs are renumbered either way,
    ''' so the result is always True.
    ''' </summary>
    Public Function RemoveSerie(esaSerie As clsSerieDatos) As Boolean
        ' Quita una serie del ArrayList de series.
        Me.misSeries.Remove(esaSerie)
        Return renumeraSeries()
    End Function
    ''' <summary>
    ''' As with RemoveSerie, an absent chart changes nothing, and the remaining charts get Index 1,
    ''' 2, 3… in list order.
    ''' </summary>
    Public Function RemoveGrafico(eseGrafi As clsGrafico) As Boolean
        ' Quita un gráfico del ArrayList de gráficos.
        Me.misGraficos.Remove(eseGrafi)
        Return renumeraGraficos()
    End Function

    ''' <summary>
    ''' Every constructor passes through this one. It sets all defaults and empty lists before the
    ''' assembly, which ficheroEscribe later uses for its version stamp, is stored.
    ''' </summary>
    Public Sub New(_eseExe As Reflection.Assembly)
        Me.iniciaClase()
        Me.eseExe = _eseExe
    End Sub
    ' Constructor.
    Public Sub New(eseArchivo As funGene.clsArchivo, _eseExe As Reflection.Assembly)
        ' By this point Me.New has already set defaults. Only a real file name leads to a load.
        Me.New(_eseExe)

        ' A failed ficheroLee has already shown its own message box. iniciaClase then returns the
        ' project to defaults, so a half-read file does not leave mixed values.
        If eseArchivo Is Nothing OrElse eseArchivo.NombreCompleto = "" Then
            ' ¿Creación de nuevo proyecto?
            Me.iniciaClase()
        ElseIf Not Me.ficheroLee(eseArchivo) Then
            Me.iniciaClase()
        End If
        Me.eseExe = _eseExe
    End Sub
    ''' <summary>
    ''' The settings are copied through the property setters, so the 1–30 clamp, the 1900–2100 date
    ''' check and the format test all apply. The treatment is set before the format because the
    ''' format fallback reads it.
    ''' </summary>
    Public Sub New(elTratamiento As funDeclara.ITratamientoTempo, _eseExe As Reflection.Assembly)
        Me.New(_eseExe)
        Me.TratamientoTemporal = elTratamiento.TratamientoTemporal
        Me.Intervalo = elTratamiento.Intervalo
        Me.FechaInicio = elTratamiento.FechaInicio
        Me.FechaFinal = elTratamiento.FechaFinal
        Me.FormatoFecha = elTratamiento.FormatoFecha
    End Sub
    ''' <summary>
    ''' A new project is created with the same assembly and then filled by copiaClase with
    ''' bClonaDatos True.
    ''' </summary>
    Public Overrides Function clonaClase() As funGene.clsProyecto
        Dim retorno As New clsProyectoTrasero(Me.EnsambladoProyecto)

        retorno.copiaClase(Me, True)

        Return retorno
    End Function
    ''' <summary>
    ''' Only the base copy receives bClonaDatos. The series and charts below are cloned whatever its
    ''' value.
    ''' </summary>
    Public Overloads Sub copiaClase(oClaseOri As clsProyectoTrasero, bClonaDatos As Boolean)
        MyBase.copiaClase(oClaseOri, bClonaDatos)

        ' Valores de Clase Global:
        Me._fechaInicio = oClaseOri._fechaInicio
        Me._fechaFinal = oClaseOri._fechaFinal
        ' The fields are copied directly, bypassing the setters, so the values come across exactly
        ' as they are in the source.
        Me.oTratamientoTemp = oClaseOri.oTratamientoTemp
        Me._formatoFecha = oClaseOri._formatoFecha
        Me.numInter = oClaseOri.numInter

        Me.misSeries = New ArrayList
        ' Each series clone is added through AddSerie, so IDEs are renumbered from 1. Names are
        ' checked only against series already copied, and since the source's names are unique they
        ' normally stay unchanged.
        For Each ovi As clsSerieDatos In oClaseOri.misSeries
            Me.AddSerie(CType(ovi.clonaClase, clsSerieDatosTempo))
        Next

        Me.misGraficos = New ArrayList
        ' Each chart is cloned and added through AddGrafico, which numbers it and checks its name
        ' against the charts already copied.
        For Each ovi As clsGrafico In oClaseOri.misGraficos
            Me.AddGrafico(ovi.clonaClase)
        Next

    End Sub
    ''' <summary>
    ''' Shadows hides the base method instead of overriding it. A call made through a clsProyecto
    ''' reference runs only the base version, and these project defaults are not set by it.
    ''' </summary>
    Protected Shadows Sub iniciaClase()
        MyBase.iniciaClase()

        ' The file descriptor gets the new-project name, the description and the file-dialog
        ' filter taken from the application constants.
        Me._miArchivo.Nombre = APLI_TRASERO_NUEVOPROYECTO
        Me._miArchivo.Descripcion = APLI_TRASERO_PROYECTO
        Me._miArchivo.Filtro = APLI_TRASERO_FILTROPROYECTO

        ' Valores de Clase Global:
        Me._fechaInicio = #1/1/1950#
        ' Defaults are a daily treatment with interval 1, running from the start of 1950 to the
        ' current moment. The date format is derived from that daily treatment.
        Me._fechaFinal = Now()
        Me.oTratamientoTemp = funDeclara.Tratamiento_Temporal.diario
        Me.numInter = 1
        Me._formatoFecha = funTrasero.formatoFecha(Me.oTratamientoTemp)
        ' Both lists start empty. Many members iterate or count them without a Nothing check, so
        ' they must never be left unset.
        Me.misSeries = New ArrayList
        Me.misGraficos = New ArrayList
    End Sub
    ''' <summary>
    ''' Only the project's own flag and each series' flag are looked at. A change that exists only
    ''' in a chart does not make this return True.
    ''' </summary>
    Public Function compruebaCambios() As Boolean
        ' Comprueba si han cambiado alguno de los valores que hay ha salvar.
        Dim bHayCambios As Boolean = Me.HayCambios
        If Not bHayCambios Then
            For Each ovec As clsSerieDatos In Me.misSeries
                If ovec.HayCambios Then
                    bHayCambios = True
                    Exit For
                End If
            Next
        End If

        Return bHayCambios
    End Function
    ''' <summary>
    ''' compruebaNombreSeries uses the same suffix rule: the counter is always appended to the
    ''' original name. With "Grafico" and "Grafico_1" taken, the result is "Grafico_2", not
    ''' "Grafico_1_1".
    ''' </summary>
    Public Function compruebaNombreGrafis(eseNombreGrafico As String) As String
        Dim ic As Integer
        Dim sTemp As String = eseNombreGrafico
        Do While existeNombreGrafi(sTemp)
            ic += 1
            sTemp = eseNombreGrafico & "_" & ic.ToString
        Loop
        eseNombreGrafico = sTemp
        Return eseNombreGrafico
    End Function
    Public Function compruebaNombreSeries(eseNombreSerie As String) As String
        ' Compreuba si el nombre de una serie es único.
        ' Si no lo es, le añade un número, por ejemplo, del tipo: _1, _2, _3...
        Dim ic As Integer
        Dim sTemp As String = eseNombreSerie
        ' Worked case: with "Lluvia" and "Lluvia_1" stored, the loop tries "Lluvia", then
        ' "Lluvia_1", then returns "Lluvia_2".
        Do While existeNombreSerie(sTemp)
            ic += 1
            sTemp = eseNombreSerie & "_" & ic.ToString
        Loop
        eseNombreSerie = sTemp
        Return eseNombreSerie
    End Function
    ''' <summary>
    ''' The string is compared with the names of every stored chart, so a chart already in the list
    ''' always finds itself.
    ''' </summary>
    Public Function existeNombreGrafi(eseNombre As String) As Boolean
        For Each oGrafi As clsGrafico In Me.misGraficos
            If oGrafi.Nombre = eseNombre Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' The chart passed in is skipped by reference, so a stored chart is never reported as its own
    ''' duplicate. Only another object with the same name counts.
    ''' </summary>
    Public Function existeNombreGrafi(eseGrafi As clsGrafico) As Boolean
        Dim sNombre As String = eseGrafi.Nombre
        For Each oGrafi As clsGrafico In Me.misGraficos
            If oGrafi IsNot eseGrafi Then
                If oGrafi.Nombre = sNombre Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Every stored series is compared, including one that may be the series whose name is being
    ''' tested.
    ''' </summary>
    Public Function existeNombreSerie(eseNombre As String) As Boolean
        For Each ovec As clsSerieDatos In Me.misSeries
            If ovec.Nombre = eseNombre Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' The series given is skipped by reference identity. This lets a stored series check whether
    ''' its name clashes with any other.
    ''' </summary>
    Public Function existeNombreSerie(esaSerie As clsSerieDatos) As Boolean
        Dim sNombre As String = esaSerie.Nombre
        For Each ovec As clsSerieDatos In Me.misSeries
            If ovec IsNot esaSerie Then
                If ovec.Nombre = sNombre Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    Public Function CompruebaSeriesGrabadas() As Boolean
        ' Comprueba si alguna de las "serie" de este proyecto no ha sido grabada, y, en tal
        ' caso, ofrece la posibilidad de grabar. Si graba, espera a ver si lo pudo hacer bien.
        Dim oResp As MsgBoxResult
        Dim sDirGraba As String
        ' The first unnamed series is saved into the project's own folder.
        sDirGraba = Me.Archivo.PathBarra

        For Each ovec As clsSerieDatos In Me.misSeries
            If ovec.HayCambios Then
                oResp = MsgBox(APLI_TRASERO_AVISO27_1 & " " & ovec.Nombre & " " & APLI_GENE_AVISO80_2 & "." & vbCrLf & APLI_GENE_AVISO80_1, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation, APLI_GENE_AVISO11)
                Select Case oResp
                    Case MsgBoxResult.Yes
                        ' A series that was never saved gets a file built from its name,
                        ' description and filter in the folder last used.
                        If ovec.Archivo.NombreCompleto = "" Then
                            ovec.Archivo = New funGene.clsArchivo(sDirGraba, ovec.Nombre, ovec.Descripcion, ovec.Filtro)
                        End If
                        ' After a successful write, the next unnamed series goes to the same
                        ' folder as this one.
                        If ovec.ficheroEscribe Then
                            ' Fichero "serie" grabado correctamente.
                            sDirGraba = ovec.Archivo.PathBarra
                        Else
                            ' A failed write stops the loop at once and returns False, so the
                            ' caller does not close the project. Series after this one are not
                            ' asked about.
                            Return False
                        End If
                    Case MsgBoxResult.No
                        ' Permitir cerrar el proyecto sin haber grabado esta "serie".
                    Case MsgBoxResult.Cancel
                        ' Abortar cerrado del proyecto.
                        Return False
                End Select
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' The series files are written first through grabaSeries, and the project text only if that
    ''' succeeds. On any failure the method returns False after a message box. The mouse cursor
    ''' shows busy throughout and is restored on every path.
    ''' </summary>
    Public Overrides Function ficheroEscribe(ByVal eseArchivo As funGene.clsArchivo) As Boolean
        ' Vuelca a disco la lista de "clsSerieDatos" completa.
        Dim nRegis As Integer
        Dim losDatos() As String
        Dim nRetor As Boolean
        Dim iVec As Integer
        Dim nTvec As Integer
        Dim eseExe As Reflection.Assembly = Me.EnsambladoProyecto
        Dim lafecha As Date
        Dim nIndex As Integer
        Dim elIndex As Integer
        Dim lAtgraf As Integer
        Dim lAtser2 As Integer
        Dim elGrafi As clsGrafico
        Dim iElGraf As Integer
        Dim ovec As clsSerieDatos
        Dim oSerieTemp As clsSerieDatosTempo
        Dim oRepVec As clsRepresentaSerie
        Dim sCompleto As String
        Dim elCursor As Cursor

        ' The cursor is saved so it can be put back at L0, whether the method succeeds or fails.
        elCursor = Cursor.Current
        nRetor = False
        Cursor.Current = Cursors.WaitCursor

        ' Any runtime error from here on jumps to L0 with nRetor still False, which shows the
        ' failure message and restores the cursor.
        On Error GoTo L0

        ' A full path longer than 259 characters is refused before anything is touched. An error
        ' box is shown, and the general failure message follows at L0.
        If eseArchivo.NombreCompleto.Length > 259 Then
            sCompleto = APLI_GENE_ITEM_ERROR.ToUpperFirst & ". " & eseArchivo.NombreCompleto & " " & APLI_GENE_AVISO15.ToLower
            MessageBox.Show(sCompleto, APLI_GENE_AVISO33, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' If any series file cannot be written, the project file is not rewritten. grabaSeries
            ' has already put the old series folder back.
            If Not Me.grabaSeries(eseArchivo) Then
                GoTo L0
            End If

            ' This is an upper estimate of the array size, not a line count: 15 header lines plus
            ' (13 + 100 per chart) per series, plus 100 per chart and 200 spare. With 2 series and
            ' 3 charts that is 15 + (13 + 300) * 2 + 300 + 200 = 1141 slots.
            nRegis = 15 + (13 + Me.misGraficos.Count * 100) * Me.misSeries.Count + Me.misGraficos.Count * 100 + 200
            ReDim losDatos(nRegis)

            ' The stamp is the executable's major and minor file version. ficheroLee multiplies it
            ' by 100: "2.5" gives 250, and anything below 200 triggers the old enum and colour
            ' rules on load.
            sCompleto = CStr(FileVersionInfo.GetVersionInfo(eseExe.Location).FileMajorPart) & _
                    "." & CStr(FileVersionInfo.GetVersionInfo(eseExe.Location).FileMinorPart)
            lafecha = Now()

            nIndex = 0
            ' ficheroLee finds the word "Trasero" in this first line and takes the next
            ' space-separated word as the version. The text before and after must keep that shape.
            losDatos(nIndex) = "Archivo de Proyecto del Trasero " & sCompleto & " " & Format(lafecha, "dd/MM/yyyy HH:mm:ss")

            nIndex += 1 : losDatos(nIndex) = "[INICIO CABECERA]"
            nIndex += 1 : losDatos(nIndex) = " FICHERO:     " & eseArchivo.NombreCompleto
            nIndex += 1 : losDatos(nIndex) = " NOMBRE:      " & Me.Nombre
            nIndex += 1 : losDatos(nIndex) = " DESCRIPCIÓN: " & Me.Descripcion
            nIndex += 1 : losDatos(nIndex) = " DESDE:       " & Format(Me.FechaInicio, "dd/MM/yyyy")
            nIndex += 1 : losDatos(nIndex) = " HASTA:       " & Format(Me.FechaFinal, "dd/MM/yyyy")
            nIndex += 1 : losDatos(nIndex) = " TRATAMIENTO: " & CStr(CInt(Me.TratamientoTemporal))
            nIndex += 1 : losDatos(nIndex) = " INTERVALO:   " & Me.Intervalo
            nIndex += 1 : losDatos(nIndex) = " SERIES:      " & Me.misSeries.Count

            ' Remembers the slot of the SERIES count line so it can be overwritten once the number
            ' of series actually written is known.
            lAtser2 = nIndex

            nIndex += 1 : losDatos(nIndex) = " GRAFICOS:    " & Me.misGraficos.Count

            ' Remembers the slot of the GRAFICOS count line for the same late overwrite.
            lAtgraf = nIndex

            nIndex += 1 : losDatos(nIndex) = "[FIN CABECERA]"

            ' TEASER, Bucle 4 datos "SERIES" del proyecto:
            nIndex += 1 : losDatos(nIndex) = "[INICIO SERIES]"
            ' iElGraf counts only temporal series written. It numbers the SERIE_n blocks, and the
            ' SERIE lines inside charts refer to it.
            iElGraf = 0
            For Each ovec In Me.misSeries
                ' A series that is not temporal gets no block, so block numbers can differ from
                ' list positions. With types [Temporal, other, Temporal], the blocks are SERIE_0
                ' and SERIE_1.
                If ovec.TipoSerie = Tipo_Serie.Temporal Then
                    oSerieTemp = CType(ovec, clsSerieDatosTempo)

                    nIndex += 1 : losDatos(nIndex) = "[INICIO SERIE_" & iElGraf.ToString & "]"
                    ' ORIGEN is the only series field ficheroLee uses; it loads the series again
                    ' from this path. The remaining lines are written for reference and ignored on
                    ' load.
                    nIndex += 1 : losDatos(nIndex) = " ORIGEN:      " & oSerieTemp.Archivo.NombreCompleto
                    nIndex += 1 : losDatos(nIndex) = " NOMBRE:      " & oSerieTemp.Nombre
                    nIndex += 1 : losDatos(nIndex) = " LATITUD:     " & oSerieTemp.Latitud
                    nIndex += 1 : losDatos(nIndex) = " TIPO_SERIE:  " & CInt(oSerieTemp.TipoSerieTemporal)
                    nIndex += 1 : losDatos(nIndex) = " UNIDADES:    " & oSerieTemp.Unidades
                    nIndex += 1 : losDatos(nIndex) = " TIPO_DATOS:  " & oSerieTemp.TipoValor
                    nIndex += 1 : losDatos(nIndex) = " TRATAMIENTO: " & CInt(oSerieTemp.TratamientoTemporal)
                    nIndex += 1 : losDatos(nIndex) = " INTERVALO:   " & oSerieTemp.Intervalo
                    nIndex += 1 : losDatos(nIndex) = " F_INICIO:    " & Format(oSerieTemp.FechaInicio, "dd/MM/yyyy")
                    nIndex += 1 : losDatos(nIndex) = " N_DATOS:     " & oSerieTemp.NumeroDatos
                    nIndex += 1 : losDatos(nIndex) = " N_DATOSBIEN: " & oSerieTemp.NumeroDatosBuenos
                    nIndex += 1 : losDatos(nIndex) = "[FIN SERIE_" & iElGraf.ToString & "]"
                    iElGraf += 1
                End If
            Next

            nIndex += 1 : losDatos(nIndex) = "[FIN SERIES]"

            ' TEASER, Bucle 5 datos de los "GRAFICOS" del proyecto:
            nIndex += 1 : losDatos(nIndex) = "[INICIO GRAFICOS]"
            ' elIndex counts written charts and numbers the GRAFICO_n blocks, which must be
            ' consecutive from 0 for the loader to find them.
            elIndex = 0
            For Each elGrafi In Me.misGraficos
                ' Only temporal charts are saved. The TIPO value written is therefore always the
                ' Temporal value, which the loader accepts in the range 1 to 2.
                If elGrafi.TipoDeSeries = Tipo_Serie.Temporal Then
                    nIndex += 1 : losDatos(nIndex) = "[INICIO GRAFICO_" & elIndex.ToString & "]"
                    nIndex += 1 : losDatos(nIndex) = " TIPO:        " & CStr(CInt(elGrafi.TipoDeSeries))
                    nIndex += 1 : losDatos(nIndex) = " NOMBRE:      " & elGrafi.Nombre
                    nIndex += 1 : losDatos(nIndex) = " TITULO:      " & elGrafi.TituloGrafico.Texto
                    ' Booleans go out through cBool2String and come back through cString2Bool, so
                    ' the two must stay in step.
                    nIndex += 1 : losDatos(nIndex) = " TITULO_SN:   " & funGene.funMates.cBool2String(elGrafi.MostrarTituloGrafico)

                    ' Chart dates are written as dd/MM/yyyy but read back with IsDate and CDate. A
                    ' value those reject drops the whole chart on load.
                    nIndex += 1 : losDatos(nIndex) = " DESDE:       " & Format(elGrafi.FechaInicio, "dd/MM/yyyy")
                    nIndex += 1 : losDatos(nIndex) = " HASTA:       " & Format(elGrafi.FechaFinal, "dd/MM/yyyy")
                    nIndex += 1 : losDatos(nIndex) = " TRATAMIENTO: " & CInt(elGrafi.TratamientoTemporal)
                    nIndex += 1 : losDatos(nIndex) = " INTERVALO:   " & elGrafi.Intervalo

                    nIndex += 1 : losDatos(nIndex) = " BORDE_IZDO:  " & elGrafi.bordeIzquierdo
                    nIndex += 1 : losDatos(nIndex) = " BORDE_SUP:   " & elGrafi.bordeSuperior
                    nIndex += 1 : losDatos(nIndex) = " BORDE_DCHO:  " & elGrafi.bordeDerecho
                    nIndex += 1 : losDatos(nIndex) = " BORDE_INF:   " & elGrafi.bordeInferior
                    nIndex += 1 : losDatos(nIndex) = " MARCO:       " & funGene.funMates.cBool2String(elGrafi.marcoGrafica)

                    nIndex += 1 : losDatos(nIndex) = " FORM_E_HORI: " & elGrafi.FormatoEjeHorizontal
                    nIndex += 1 : losDatos(nIndex) = " EJE_HORI:    " & funGene.funMates.cBool2String(elGrafi.EjeX.Visible)
                    nIndex += 1 : losDatos(nIndex) = " DIVI_HORI:   " & funGene.funMates.cBool2String(elGrafi.EjeX.VerDivisiones)
                    nIndex += 1 : losDatos(nIndex) = " ROTU_HORI:   " & elGrafi.RotuloHorizontal
                    nIndex += 1 : losDatos(nIndex) = " TITU_HORI:   " & funGene.funMates.cBool2String(elGrafi.EjeX.VerTituloEje)
                    nIndex += 1 : losDatos(nIndex) = " ESCLOG_HORI: " & funGene.funMates.cBool2String(elGrafi.EjeX.EscalaLogaritmica)
                    nIndex += 1 : losDatos(nIndex) = " CERO_HORI:   " & funGene.funMates.cBool2String(elGrafi.EjeX.Obliga0)

                    nIndex += 1 : losDatos(nIndex) = " TOPE_X:      " & funGene.funMates.cBool2String(elGrafi.EjeX.TopeZoom)
                    nIndex += 1 : losDatos(nIndex) = " FIJA_E_HORI: " & funGene.funMates.cBool2String(elGrafi.EjeX.EscalaFija)
                    nIndex += 1 : losDatos(nIndex) = " ZOOM_MAX_X:  " & elGrafi.EjeX.ZoomMax
                    nIndex += 1 : losDatos(nIndex) = " ZOOM_MIN_X:  " & elGrafi.EjeX.ZoomMin
                    nIndex += 1 : losDatos(nIndex) = " FIJA_I_HORI: " & funGene.funMates.cBool2String(elGrafi.EjeX.FijarIntervaloEntreDivisiones)
                    nIndex += 1 : losDatos(nIndex) = " PASO_HORI:   " & elGrafi.EjeX.PasoEntreDivisiones

                    nIndex += 1 : losDatos(nIndex) = " FORM_E_VERT: " & elGrafi.FormatoEjeVertical
                    nIndex += 1 : losDatos(nIndex) = " EJE_VERT:    " & funGene.funMates.cBool2String(elGrafi.EjeY.Visible)
                    nIndex += 1 : losDatos(nIndex) = " DIVI_VERT:   " & funGene.funMates.cBool2String(elGrafi.EjeY.VerDivisiones)
                    nIndex += 1 : losDatos(nIndex) = " ROTU_VERT:   " & elGrafi.RotuloVertical
                    nIndex += 1 : losDatos(nIndex) = " TITU_VERT:   " & funGene.funMates.cBool2String(elGrafi.EjeY.VerTituloEje)
                    nIndex += 1 : losDatos(nIndex) = " ESCLOG_VERT: " & funGene.funMates.cBool2String(elGrafi.EjeY.EscalaLogaritmica)
                    nIndex += 1 : losDatos(nIndex) = " CERO_VERT:   " & funGene.funMates.cBool2String(elGrafi.EjeY.Obliga0)

                    nIndex += 1 : losDatos(nIndex) = " TOPE_Y:      " & funGene.funMates.cBool2String(elGrafi.EjeY.TopeZoom)
                    nIndex += 1 : losDatos(nIndex) = " FIJA_E_VERT: " & funGene.funMates.cBool2String(elGrafi.EjeY.EscalaFija)
                    nIndex += 1 : losDatos(nIndex) = " ZOOM_MAX_Y:  " & elGrafi.EjeY.ZoomMax
                    nIndex += 1 : losDatos(nIndex) = " ZOOM_MIN_Y:  " & elGrafi.EjeY.ZoomMin
                    nIndex += 1 : losDatos(nIndex) = " FIJA_I_VERT: " & funGene.funMates.cBool2String(elGrafi.EjeY.FijarIntervaloEntreDivisiones)
                    nIndex += 1 : losDatos(nIndex) = " PASO_VERT:   " & elGrafi.EjeY.PasoEntreDivisiones

                    ' TEASER, segundo eje vertical:
                    nIndex += 1 : losDatos(nIndex) = " FORM_E_VT_2: " & elGrafi.SegundoEjeVertical.FormatoDatos
                    nIndex += 1 : losDatos(nIndex) = " EJE_VER_2:   " & funGene.funMates.cBool2String(elGrafi.SegundoEjeVertical.Visible)
                    nIndex += 1 : losDatos(nIndex) = " DIVI_VER_2:  " & funGene.funMates.cBool2String(elGrafi.SegundoEjeVertical.VerDivisiones)
                    nIndex += 1 : losDatos(nIndex) = " ROTU_VER_2:  " & elGrafi.SegundoEjeVertical.TituloEje.Texto
                    nIndex += 1 : losDatos(nIndex) = " TITU_VER_2:  " & funGene.funMates.cBool2String(elGrafi.SegundoEjeVertical.VerTituloEje)
                    nIndex += 1 : losDatos(nIndex) = " ESCLG_VER_2: " & funGene.funMates.cBool2String(elGrafi.SegundoEjeVertical.EscalaLogaritmica)
                    nIndex += 1 : losDatos(nIndex) = " CERO_VER_2:  " & funGene.funMates.cBool2String(elGrafi.SegundoEjeVertical.Obliga0)

                    nIndex += 1 : losDatos(nIndex) = " TOPE_Y_2:    " & funGene.funMates.cBool2String(elGrafi.SegundoEjeVertical.TopeZoom)
                    nIndex += 1 : losDatos(nIndex) = " FIJ_E_VER_2: " & funGene.funMates.cBool2String(elGrafi.SegundoEjeVertical.EscalaFija)
                    nIndex += 1 : losDatos(nIndex) = " ZOOM_MAX_Y2: " & elGrafi.SegundoEjeVertical.ZoomMax
                    nIndex += 1 : losDatos(nIndex) = " ZOOM_MIN_Y2: " & elGrafi.SegundoEjeVertical.ZoomMin
                    nIndex += 1 : losDatos(nIndex) = " FIJ_I_VER_2: " & funGene.funMates.cBool2String(elGrafi.SegundoEjeVertical.FijarIntervaloEntreDivisiones)
                    nIndex += 1 : losDatos(nIndex) = " PASO_VER_2:  " & elGrafi.SegundoEjeVertical.PasoEntreDivisiones

                    nIndex += 1 : losDatos(nIndex) = " NOTAS_TEXTO: " & elGrafi.TextoEnNotas
                    nIndex += 1 : losDatos(nIndex) = " NOTAS_TITU:  " & elGrafi.TituloEnNotas
                    nIndex += 1 : losDatos(nIndex) = " NOTAS_VER:   " & funGene.funMates.cBool2String(elGrafi.SituacionNotas.Visible)
                    ' The notes box position and size go out as four separate integers. The loader
                    ' rebuilds them into one window value before assigning it to the chart.
                    nIndex += 1 : losDatos(nIndex) = " NOTAS_IZDA:  " & elGrafi.SituacionNotas.R.X
                    nIndex += 1 : losDatos(nIndex) = " NOTAS_ARRI:  " & elGrafi.SituacionNotas.R.Y
                    nIndex += 1 : losDatos(nIndex) = " NOTAS_ANCO:  " & elGrafi.SituacionNotas.R.Width
                    nIndex += 1 : losDatos(nIndex) = " NOTAS_ALTO:  " & elGrafi.SituacionNotas.R.Height

                    ' This counts every representation in the chart, including any left out below
                    ' because its series is not in the project list.
                    nIndex += 1 : losDatos(nIndex) = " NUM_SERIES:  " & elGrafi.Count

                    ' Each representation's series is located by reference among the temporal
                    ' series, counting only those. With types [Temporal, other, Temporal], a
                    ' representation of the third item gets SERIE 1, matching its SERIE_1 block.
                    For Each oRepVec In elGrafi.Enumera
                        nTvec = 0
                        For Each ovec In Me.misSeries
                            If ovec.TipoSerie = Tipo_Serie.Temporal Then
                                If ovec Is oRepVec.SerieDatos Then Exit For
                                nTvec += 1
                            End If
                        Next
                        ' When the series is not found, the loop runs to the end and nTvec equals
                        ' iElGraf. That representation is left out, so every SERIE number written
                        ' points at an existing block.
                        If nTvec < iElGraf Then
                            nIndex += 1 : losDatos(nIndex) = " SERIE:       " & nTvec.ToString
                            nIndex += 1 : losDatos(nIndex) = " ACTIVO:      " & funGene.funMates.cBool2String(oRepVec.Activa)
                            nIndex += 1 : losDatos(nIndex) = " VISIBLE:     " & funGene.funMates.cBool2String(oRepVec.Visible)
                            nIndex += 1 : losDatos(nIndex) = " EJE:         " & oRepVec.EjeVertical
                            nIndex += 1 : losDatos(nIndex) = " TIPO_REPRE:  " & CInt(oRepVec.TipoRepresentacion)
                            ' The colour is written as a signed ARGB integer. The loader reads it
                            ' back with Color.FromArgb only for version 200 and above.
                            nIndex += 1 : losDatos(nIndex) = " COLOR:       " & oRepVec.miColor.ToArgb()
                            nIndex += 1 : losDatos(nIndex) = " GROSOR:      " & oRepVec.Grosor
                        End If
                    Next
                    nIndex += 1 : losDatos(nIndex) = "[FIN GRAFICO_" & elIndex.ToString & "]"
                    elIndex += 1
                End If
            Next
            nIndex += 1 : losDatos(nIndex) = "[FIN GRAFICOS]"

            ' The header counts are replaced by the numbers actually written. With 3 series of
            ' which 2 are temporal, the header first says 3 and ends up saying 2, matching the
            ' SERIE_0 and SERIE_1 blocks.
            losDatos(lAtser2) = " SERIES:      " & iElGraf.ToString
            losDatos(lAtgraf) = " GRAFICOS:    " & elIndex.ToString

            ' An existing file is deleted before writing.
            If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then
                ' Borrado del archivo si ya existía.
                Kill(eseArchivo.NombreCompleto)
            End If
            ' The text is written in the system default ANSI encoding. The loader reads it as code
            ' page 1252.
            Dim oArch As New IO.StreamWriter(eseArchivo.NombreCompleto, False, System.Text.Encoding.Default)
            ' Only slots 0 to nIndex are written. The rest of the oversized array stays unused.
            For iVec = 0 To nIndex
                oArch.WriteLine(losDatos(iVec))
            Next
            oArch.Close()
            oArch.Dispose()

            ' Actualización de datos de nombre de archivo.
            eseArchivo.Nombre = Me.Nombre
            eseArchivo.Descripcion = Me.Descripcion
            eseArchivo.Filtro = Me.Filtro
            eseArchivo.Fecha = lafecha
            ' The project's own descriptor is replaced by one taken from the updated descriptor,
            ' so the project now points at the file just written.
            Me._miArchivo = eseArchivo.clonaClase

            ' Operación llevada a cabo con éxito.
            nRetor = True
        End If
L0:

        ' One message box covers every failure: a long path, failed series files or a runtime
        ' error.
        If Not nRetor Then
            MsgBox(APLI_GENE_AVISO32 & " " & eseArchivo.NombreArchivo & ".",
                   MsgBoxStyle.Exclamation, APLI_GENE_AVISO33)
        End If

        Cursor.Current = elCursor

        Return nRetor

    End Function
    ''' <summary>
    ''' The file is read into a list of non-blank lines, then parsed in order: header, series
    ''' blocks, chart blocks. Everything read is held in local variables and lists. The project's
    ''' fields and lists change only after the chart section is reached. Any error, cancel from the
    ''' progress window or malformed block jumps to L8, closes the window and returns False with a
    ''' message.
    ''' </summary>
    Public Overrides Function ficheroLee(ByVal eseArchivo As funGene.clsArchivo) As Boolean
        Dim nRetor As Boolean
        Dim iMot As Integer
        Dim iPos As Integer
        Dim cNombre As String
        Dim cValueTemp As String
        Dim losDatos As New ArrayList, estaLinea As String
        Dim optionsLoadProy As Boolean()
        Dim oRepreVector As clsRepresentaSerie
        Dim oTipoRepre As Tipo_Representacion
        Dim unFrmBarraProgreso As braraZo.frmBarraProgreso
        Dim iComo As Integer
        Dim nRegis As Integer
        Dim iValor As Integer
        Dim laFechaInicio As Date = #1/1/1950#
        Dim laFechaFinal As Date = #1/1/1950#
        Dim elTratamiento As Tratamiento_Temporal = Tratamiento_Temporal.mensual
        Dim elIntervalo As Integer = 1
        Dim elnombreAtendido As String = ""
        Dim laDescripcion As String = ""
        Dim nSeries As Integer = 0
        Dim listaVec As New ArrayList
        Dim nGraficos As Integer = 0
        Dim lisGrafis As New ArrayList
        Dim nItemSerie As Integer
        Dim elError As Byte
        Dim oVector As clsSerieDatosTempo
        Dim nProp As Integer
        Dim eseArch As funGene.clsArchivo
        Dim elGrafi As clsGrafico
        Dim oResp As funGDI.funDeclara.Ventana
        Dim visible As Boolean
        Dim activo As Boolean
        Dim nEjeVer As Byte
        Dim elColor As System.Drawing.Color
        Dim elGrosor As Byte
        Dim eltx As String
        Dim versProyecto As Single
        ' The path pattern points at the _Series_<name>_<ext> folder that grabaSeries builds
        ' beside the project file. It is passed to fExisteArchi for each series origin.
        Dim suNombre As String = eseArchivo.PathBarra & "_Series_" & eseArchivo.NombreArchivo & "_" & eseArchivo.ExtensionArchivo & "\*.txt"
        Dim todoBien As Boolean = False

        ' Any runtime error, including a date or number that fails to convert, ends the load here
        ' as a failure.
        On Error GoTo L8

        ' The progress window lets the user cancel. CortaYa is checked after each block via
        ' DoEvents.
        unFrmBarraProgreso = New braraZo.frmBarraProgreso
        With unFrmBarraProgreso
            .Titulo = APLI_GENE_AVISO83 & "..."
            .Aviso = APLI_GENE_AVISO83 & " " & eseArchivo.NombreArchivoExtension
            .Show()
        End With

        ' Filtro para que se abra automáticamente el explorador con los archivos
        ' del formato correcto para abrir proyectos de este programa.
        eseArchivo.Filtro = APLI_TRASERO_FILTROPROYECTO

        ' Nothing is parsed unless fExisteArchi reports the project file with code 2. Otherwise
        ' nRetor stays False and the failure message appears.
        If braraZo.funVarios.fExisteArchi(eseArchivo, "") = 2 Then
            Dim objReader As New System.IO.StreamReader(eseArchivo.NombreCompleto,
                                                        System.Text.Encoding.GetEncoding(1252), False)
            iMot = 0
            Do While Not objReader.EndOfStream
                estaLinea = objReader.ReadLine()
                ' Blank lines are dropped, so iMot is the count of non-blank lines and every later
                ' index refers to that compacted list.
                If estaLinea.Trim <> "" Then
                    losDatos.Add(estaLinea)
                    iMot += 1
                End If
            Loop
            objReader.Close() : objReader = Nothing

            ' A file with fewer than 10 non-blank lines cannot hold the first line and a header,
            ' and is refused.
            If iMot < 10 Then
                ' Nada de cabecera.
                GoTo L8
            End If
            nRegis = 0

            estaLinea = CStr(losDatos(nRegis))
            nRegis += 1

            ' Trasero 1.40.00 Archivo de Proyecto
            iPos = InStr(estaLinea, "Trasero")
            ' InStr gives a 1-based position, so Substring(iPos + 7) starts just after "Trasero"
            ' and its following space.
            eltx = estaLinea.Substring(iPos + 7).Trim

            iPos = InStr(eltx, " ")
            eltx = eltx.Substring(0, iPos - 1).Trim
            versProyecto = CSng(funGene.funCadenas.CambiaComita2(eltx))
            ' A first line whose word after "Trasero" is "1.40" gives versProyecto 1.4 and iValor
            ' 140. Values below 200 turn on the old rules for treatment, representation type and
            ' colour.
            iValor = CInt(versProyecto * 100)

            ' A one-element default keeps the array usable if the header has no SERIES line.
            ReDim optionsLoadProy(0)

            ' Lines before the header marker are skipped. Reaching the end of the data without it
            ' leaves nRegis equal to iMot, and nothing more is parsed.
            Do
                estaLinea = CStr(losDatos(nRegis))
                nRegis += 1

            Loop Until estaLinea = "[INICIO CABECERA]" Or nRegis = iMot

            If nRegis < iMot Then
                estaLinea = CStr(losDatos(nRegis))
                nRegis += 1

                Do
                    ' Each line is split at its first colon. The FICHERO value, which is a path
                    ' with a drive colon, still yields the right key. A line with no colon makes
                    ' Mid throw, which fails the load.
                    iPos = InStr(estaLinea, ":")
                    cNombre = UCase(Trim(Mid(estaLinea, 1, iPos - 1)))
                    cValueTemp = Trim(Mid(estaLinea, iPos + 1))

                    Select Case cNombre
                        Case "FICHERO"
                        Case "NOMBRE"
                            cValueTemp = cValueTemp.Trim
                            If cValueTemp.Length > 0 Then
                                elnombreAtendido = cValueTemp
                            Else
                                elnombreAtendido = APLI_TRASERO_NUEVOPROYECTO
                            End If
                        ' The key must match the writer's spelling with the accented Ó, since keys
                        ' are compared after UCase only.
                        Case "DESCRIPCIÓN"
                            cValueTemp = cValueTemp.Trim
                            If cValueTemp.Length > 0 Then
                                laDescripcion = cValueTemp
                            Else
                                laDescripcion = APLI_TRASERO_PROYECTO
                            End If
                        Case "DESDE"
                            ' The date is read with the same dd/MM/yyyy pattern the writer uses. A
                            ' date that does not match throws and fails the load.
                            laFechaInicio = funGene.funFechas.LeeFechaDiaMesAnyo(cValueTemp)
                        Case "HASTA"
                            laFechaFinal = funGene.funFechas.LeeFechaDiaMesAnyo(cValueTemp)
                        Case "TRATAMIENTO"
                            ' Old files store the treatment one lower. An old value of 0 becomes
                            ' 1, while a current file's 0 fails the 1–3 check and aborts the whole
                            ' load.
                            iPos = CInt(Val(cValueTemp))
                            If iValor < 200 Then iPos += 1
                            If funGene.funMates.InterCerrado(1, iPos, 3) Then
                                elTratamiento = CType(iPos, Tratamiento_Temporal)
                            Else
                                GoTo L8
                            End If
                        Case "INTERVALO"
                            ' Unlike the Intervalo setter, which clamps, an out-of-range interval
                            ' in the header aborts the load.
                            iPos = CInt(Val(cValueTemp))
                            If funGene.funMates.InterCerrado(1, iPos, 30) Then
                                elIntervalo = iPos
                            Else
                                GoTo L8
                            End If
                        Case "SERIES"
                            nSeries = CInt(Val(cValueTemp))
                            ' One flag per series block, indexed by the file's series number. A
                            ' flag is set True only when that series loads with a temporal type.
                            ReDim optionsLoadProy(nSeries - 1)
                        Case "GRAFICOS"
                            nGraficos = CInt(Val(cValueTemp))
                        Case Else
                    End Select
                    estaLinea = CStr(losDatos(nRegis))
                    nRegis += 1
                Loop Until estaLinea = "[FIN CABECERA]" Or nRegis = iMot

                If nRegis < iMot Then
                    ' DoEvents lets the progress window process a cancel click. CortaYa then ends
                    ' the load as a failure.
                    Application.DoEvents()
                    If unFrmBarraProgreso.CortaYa Then GoTo L8

                    With unFrmBarraProgreso
                        .Aviso = APLI_GENE_ITEM_CARGANDO & " " & nSeries.ToString & " " & APLI_TRASERO_ITEM_SERIES &
                        " " & APLI_GENE_ITEM_CONJUN_Y & " " & nGraficos.ToString & " " & APLI_TRASERO_ITEM_GRAFICOS
                        .BarraAvance = 0
                        .BarraRotulo = ""
                    End With

                    Do
                        estaLinea = CStr(losDatos(nRegis))
                        nRegis += 1
                    Loop Until estaLinea = "[INICIO SERIES]" Or nRegis = iMot

                    If nRegis < iMot Then

                        ' Series blocks are looked for by number, SERIE_0 up to SERIE_(n-1). A
                        ' block missing from that sequence makes the search run to [FIN SERIES]
                        ' and end the loop early.
                        For iComo = 0 To nSeries - 1
                            Do
                                estaLinea = CStr(losDatos(nRegis))
                                nRegis += 1
                                ' Exit For leaves the series loop as soon as the series section
                                ' ends, even if the header announced more series.
                                If estaLinea = "[FIN SERIES]" Then
                                    Exit For
                                End If

                            Loop Until estaLinea = "[INICIO SERIE_" & iComo.ToString.Trim & "]" Or nRegis = iMot

                            ' Running out of lines inside the series section is a failure, not a
                            ' partial load.
                            If nRegis >= iMot Then GoTo L8
                            elError = 1 : oVector = Nothing

                            estaLinea = CStr(losDatos(nRegis))
                            nRegis += 1
                            Do
                                iPos = InStr(estaLinea, ":")
                                cNombre = UCase(Trim(Mid(estaLinea, 1, iPos - 1)))
                                cValueTemp = Trim(Mid(estaLinea, iPos + 1))

                                Select Case cNombre
                                    Case "ORIGEN"
                                        ' A descriptor is built from the stored path with the
                                        ' series file filter.
                                        eseArch = New funGene.clsArchivo(cValueTemp, "", "", APLI_TRASERO_FILTROARCHI)
                                        elError = braraZo.funVarios.fExisteArchi(eseArch, suNombre)
                                        ' Code 0 from fExisteArchi aborts the whole load. Code 2
                                        ' loads the series from the file, and any other code
                                        ' leaves this slot empty without failing.
                                        If elError = 0 Then GoTo L8
                                        If elError = 2 Then
                                            oVector = New clsSerieDatosTempo(eseArch)
                                        Else
                                            oVector = Nothing
                                        End If

                                    ' Apart from ORIGEN, every key in a series block is accepted
                                    ' and ignored; the series data comes from its own file.
                                    Case "NOMBRE" ' Nombre de la serie temporal.
                                    Case "LATITUD" : ' ¿No implementado?
                                    Case "TIPO_SERIE" : ' Ver si existe una serie de este tipo para asignar.
                                    Case "UNIDADES" : ' Identificación de las unidades de medida de la serie de datos temporales.
                                    Case "TIPO_DATOS" : ' Identificación del tipo de datos de la serie de datos temporales.
                                    Case "TRATAMIENTO"
                                    Case "INTERVALO"
                                    Case "F_INICIO"
                                    Case "N_DATOS" : ' Numero de datos leidos del archivo de datos temporales.
                                    Case "N_DATOSBIEN" : ' Numero de datos validos leidos de archivo de datos temporales.
                                End Select

                                estaLinea = CStr(losDatos(nRegis))
                                nRegis += 1

                                If estaLinea = "[FIN SERIES]" Then
                                    Exit For
                                End If

                            Loop Until estaLinea = "[FIN SERIE_" & iComo.ToString.Trim & "]" Or nRegis = iMot

                            If nRegis >= iMot Then GoTo L8

                            Application.DoEvents()
                            If unFrmBarraProgreso.CortaYa Then GoTo L8

                            With unFrmBarraProgreso
                                .Aviso = APLI_TRASERO_ITEM_SERIE & " " & (iComo + 1).ToString & " " &
                                APLI_GENE_ITEM_PREPOSI_DE & " " & nSeries.ToString
                                ' Progress counts series and charts together. With 2 series and 3
                                ' charts, the bar shows 20 % after the first series and 60 % after
                                ' the first chart.
                                nProp = CInt(100 * ((iComo + 1) / (nSeries + nGraficos)))
                                .BarraAvance = nProp
                                .BarraRotulo = nProp.ToString & " %"
                            End With

                            ' Only a series that was found and loaded with a temporal type goes
                            ' into listaVec and has its flag set. Skipped slots leave gaps that
                            ' posicionCargada later accounts for.
                            If elError = 2 Then

                                If Not oVector Is Nothing Then
                                    If oVector.TipoSerieTemporal <> Tipo_Serie_Temporal.Ninguna Then
                                        listaVec.Add(oVector)
                                        optionsLoadProy(iComo) = True
                                    End If
                                End If

                            End If

                        Next iComo

                        ' Posibles Retornos que provocan error en la impostación del
                        ' "Graficos" del archivo del proyecto, a saber:
                        '  a) Tipo de serie gráfica incorrecto.
                        '  b) Tipo de datos gráficos incorrecto.
                        '  d) Inicio y fin del clsGrafico en curso.
                        '  e) Nombre de la magnitud.
                        '  e) Cabecera de color.

                        Do
                            estaLinea = CStr(losDatos(nRegis))
                            nRegis += 1
                        Loop Until estaLinea = "[INICIO GRAFICOS]" Or nRegis = iMot

                        If nRegis < iMot Then

                            ' Chart blocks are looked for as GRAFICO_0 onward, ending early at
                            ' [FIN GRAFICOS], just as the series blocks are.
                            For iComo = 0 To nGraficos - 1
                                Do
                                    estaLinea = CStr(losDatos(nRegis))
                                    nRegis += 1
                                    If estaLinea = "[FIN GRAFICOS]" Then
                                        Exit For
                                    End If
                                Loop Until estaLinea = "[INICIO GRAFICO_" & iComo.ToString.Trim & "]" Or nRegis = iMot

                                If nRegis >= iMot Then GoTo L8
                                todoBien = True

                                ' Each chart starts from a new clsGrafico, so keys missing from
                                ' its block keep clsGrafico's own defaults.
                                elGrafi = New clsGrafico
                                estaLinea = CStr(losDatos(nRegis))
                                nRegis += 1
                                Do
                                    iPos = InStr(estaLinea, ":")
                                    cNombre = UCase(Trim(Mid(estaLinea, 1, iPos - 1)))
                                    cValueTemp = Trim(Mid(estaLinea, iPos + 1))

                                    Select Case cNombre
                                        Case "TIPO"
                                            iPos = CInt(Val(cValueTemp))
                                            ' Only types 1 and 2 are accepted; anything else drops
                                            ' this chart but lets the load go on.
                                            If funGene.funMates.InterCerrado(1, iPos, 2) Then
                                                elGrafi.TipoDeSeries = CType(iPos, Tipo_Serie)
                                            Else
                                                todoBien = False
                                            End If
                                        Case "NOMBRE" ' Nombre del gráfico.
                                            elGrafi.Nombre = cValueTemp
                                        Case "TITULO" ' Título del gráfico.
                                            elGrafi.TituloGrafico.Texto = cValueTemp
                                        Case "TITULO_SN" ' Gráfico con T/F.
                                            elGrafi.MostrarTituloGrafico = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "DESDE"
                                            ' Chart dates depend on IsDate and CDate under the
                                            ' current culture, unlike the header dates, which use
                                            ' LeeFechaDiaMesAnyo.
                                            If IsDate(cValueTemp) Then
                                                elGrafi.FechaInicio = CDate(cValueTemp)
                                            Else
                                                todoBien = False
                                            End If
                                        Case "HASTA"
                                            If IsDate(cValueTemp) Then
                                                elGrafi.FechaFinal = CDate(cValueTemp)
                                            Else
                                                todoBien = False
                                            End If
                                        Case "TRATAMIENTO"
                                            iPos = CInt(Val(cValueTemp))
                                            ' The same one-lower adjustment for old files as in
                                            ' the header, but a bad value here drops only the
                                            ' chart.
                                            If iValor < 200 Then iPos += 1
                                            If funGene.funMates.InterCerrado(1, iPos, 3) Then
                                                elGrafi.TratamientoTemporal = CType(iPos, Tratamiento_Temporal)
                                            Else
                                                todoBien = False
                                            End If
                                        Case "INTERVALO"
                                            iPos = CInt(Val(cValueTemp))
                                            ' An interval outside 1–30 drops the chart.
                                            If funGene.funMates.InterCerrado(1, iPos, 30) Then
                                                elGrafi.Intervalo = iPos
                                            Else
                                                todoBien = False
                                            End If
                                        Case "BORDE_IZDO"
                                            elGrafi.bordeIzquierdo = CInt(Val(cValueTemp))
                                        Case "BORDE_SUP"
                                            elGrafi.bordeSuperior = CInt(Val(cValueTemp))
                                        Case "BORDE_DCHO"
                                            elGrafi.bordeDerecho = CInt(Val(cValueTemp))
                                        Case "BORDE_INF"
                                            elGrafi.bordeInferior = CInt(Val(cValueTemp))
                                        Case "MARCO"
                                            elGrafi.marcoGrafica = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "FORM_E_VERT"
                                            elGrafi.FormatoEjeVertical = cValueTemp
                                        Case "FORM_E_HORI"
                                            elGrafi.FormatoEjeHorizontal = cValueTemp
                                        Case "EJE_VERT"
                                            elGrafi.EjeY.Visible = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "EJE_HORI"
                                            elGrafi.EjeX.Visible = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "DIVI_VERT"
                                            elGrafi.EjeY.VerDivisiones = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "DIVI_HORI"
                                            elGrafi.EjeX.VerDivisiones = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "ROTU_VERT"
                                            elGrafi.RotuloVertical = cValueTemp
                                        Case "ROTU_HORI"
                                            elGrafi.RotuloHorizontal = cValueTemp
                                        Case "TITU_VERT"
                                            elGrafi.EjeY.VerTituloEje = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "TITU_HORI"
                                            elGrafi.EjeX.VerTituloEje = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "ESCLOG_VERT"
                                            elGrafi.EjeY.EscalaLogaritmica = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "ESCLOG_HORI"
                                            elGrafi.EjeX.EscalaLogaritmica = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "CERO_VERT"
                                            elGrafi.EjeY.Obliga0 = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "CERO_HORI"
                                            elGrafi.EjeX.Obliga0 = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "TOPE_Y"
                                            elGrafi.EjeY.TopeZoom = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "TOPE_X"
                                            elGrafi.EjeX.TopeZoom = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "FIJA_E_VERT"
                                            elGrafi.EjeY.EscalaFija = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "FIJA_E_HORI"
                                            elGrafi.EjeX.EscalaFija = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "ZOOM_MAX_Y"
                                            ' Decimal values are passed through CambiaComita2
                                            ' before CSng. A value that still fails to convert
                                            ' throws and fails the whole load.
                                            elGrafi.EjeY.ZoomMax = CSng(funGene.funCadenas.CambiaComita2(cValueTemp))
                                        Case "ZOOM_MIN_Y"
                                            elGrafi.EjeY.ZoomMin = CSng(funGene.funCadenas.CambiaComita2(cValueTemp))
                                        Case "ZOOM_MAX_X"
                                            elGrafi.EjeX.ZoomMax = CSng(funGene.funCadenas.CambiaComita2(cValueTemp))
                                        Case "ZOOM_MIN_X"
                                            elGrafi.EjeX.ZoomMin = CSng(funGene.funCadenas.CambiaComita2(cValueTemp))
                                        Case "FIJA_I_VERT"
                                            elGrafi.EjeY.FijarIntervaloEntreDivisiones = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "FIJA_I_HORI"
                                            elGrafi.EjeX.FijarIntervaloEntreDivisiones = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "PASO_VERT"
                                            elGrafi.EjeY.PasoEntreDivisiones = CSng(funGene.funCadenas.CambiaComita2(cValueTemp))
                                        Case "PASO_HORI"
                                            elGrafi.EjeX.PasoEntreDivisiones = CSng(funGene.funCadenas.CambiaComita2(cValueTemp))

                                        Case "FORM_E_VT_2"
                                            elGrafi.SegundoEjeVertical.FormatoDatos = cValueTemp
                                        Case "EJE_VER_2"
                                            elGrafi.SegundoEjeVertical.Visible = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "DIVI_VER_2"
                                            elGrafi.SegundoEjeVertical.VerDivisiones =
                                            funGene.funMates.cString2Bool(cValueTemp)
                                        Case "ROTU_VER_2"
                                            elGrafi.SegundoEjeVertical.TituloEje.Texto = cValueTemp
                                        Case "TITU_VER_2"
                                            elGrafi.SegundoEjeVertical.VerTituloEje = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "ESCLG_VER_2"
                                            elGrafi.SegundoEjeVertical.EscalaLogaritmica = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "CERO_VER_2"
                                            elGrafi.SegundoEjeVertical.Obliga0 = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "TOPE_Y_2"
                                            elGrafi.SegundoEjeVertical.TopeZoom = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "FIJ_E_VER_2"
                                            elGrafi.SegundoEjeVertical.EscalaFija = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "ZOOM_MAX_Y2"
                                            elGrafi.SegundoEjeVertical.ZoomMax = CSng(funGene.funCadenas.CambiaComita2(cValueTemp))
                                        Case "ZOOM_MIN_Y2"
                                            elGrafi.SegundoEjeVertical.ZoomMin = CSng(funGene.funCadenas.CambiaComita2(cValueTemp))
                                        Case "FIJ_I_VER_2"
                                            elGrafi.SegundoEjeVertical.FijarIntervaloEntreDivisiones = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "PASO_VER_2"
                                            elGrafi.SegundoEjeVertical.PasoEntreDivisiones = CSng(funGene.funCadenas.CambiaComita2(cValueTemp))

                                        Case "NOTAS_TEXTO"
                                            elGrafi.TextoEnNotas = cValueTemp
                                        Case "NOTAS_TITU"
                                            elGrafi.TituloEnNotas = cValueTemp

                                        ' oResp is declared once for the whole load and never
                                        ' reset. A chart block without NOTAS keys inherits the
                                        ' previous chart's notes box.
                                        Case "NOTAS_VER"
                                            ' Situación caja de leyendas.
                                            oResp.Visible = funGene.funMates.cString2Bool(cValueTemp)
                                        Case "NOTAS_IZDA"
                                            oResp.R.X = CInt(Val(cValueTemp))
                                        Case "NOTAS_ARRI"
                                            oResp.R.Y = CInt(Val(cValueTemp))
                                        Case "NOTAS_ANCO"
                                            oResp.R.Width = CInt(Val(cValueTemp))
                                        Case "NOTAS_ALTO"
                                            oResp.R.Height = CInt(Val(cValueTemp))
                                        Case "NUM_SERIES" : ' La cabecera del fichero si tiene nº de series predefinidas.
                                            elError = CByte(Val(cValueTemp))

                                        Case "SERIE"
                                            ' Número del vector cargado para representación.
                                            nItemSerie = CInt(Val(cValueTemp))
                                            ' A SERIE number outside the header's series count, or
                                            ' naming a series that did not load, is marked -1. Its
                                            ' settings are still read, so parsing stays aligned,
                                            ' but nothing is attached.
                                            If Not funGene.funMates.InterCerrado(0, nItemSerie, nSeries - 1) Then
                                                nItemSerie = -1
                                            Else
                                                If Not optionsLoadProy(nItemSerie) Then
                                                    nItemSerie = -1
                                                End If
                                            End If
                                            ' Valores por defecto para campos no incluidos.
                                            oTipoRepre = Tipo_Representacion.Lineas
                                            ' These defaults apply to any field missing from the
                                            ' representation: red, width 1, visible, inactive,
                                            ' first vertical axis.
                                            elColor = System.Drawing.Color.Red
                                            elGrosor = 1
                                            visible = True
                                            activo = False
                                            nEjeVer = 1

                                            ' The representation's fields are read until the
                                            ' GROSOR key, which the writer puts last. A block
                                            ' without GROSOR reads into the following lines until
                                            ' the data ends, and that fails the load.
                                            Do
                                                estaLinea = CStr(losDatos(nRegis))
                                                nRegis += 1
                                                iPos = InStr(estaLinea, ":")
                                                cNombre = UCase(Trim(Mid(estaLinea, 1, iPos - 1)))
                                                cValueTemp = Trim(Mid(estaLinea, iPos + 1))

                                                Select Case cNombre
                                                    Case "ACTIVO"
                                                        activo = funGene.funMates.cString2Bool(cValueTemp)
                                                    Case "VISIBLE"
                                                        visible = funGene.funMates.cString2Bool(cValueTemp)
                                                    Case "EJE"
                                                        nEjeVer = CByte(Val(cValueTemp))
                                                    Case "TIPO_REPRE"
                                                        iPos = CInt(Val(cValueTemp))
                                                        ' Old files store the type one lower. A value
                                                        ' outside 1–4 after the adjustment keeps the Lineas
                                                        ' default rather than failing.
                                                        If iValor < 200 Then iPos += 1
                                                        If funGene.funMates.InterCerrado(1, iPos, 4) Then
                                                            oTipoRepre = CType(iPos, Tipo_Representacion)
                                                        End If
                                                    Case "COLOR"
                                                        ' Files below version 200 hold the colour in the
                                                        ' form colorFromRGB reads. Newer ones hold the ARGB
                                                        ' integer written by ToArgb.
                                                        If iValor < 200 Then
                                                            elColor = funGDI.funGDI.colorFromRGB(CInt(Val(cValueTemp)))
                                                        Else
                                                            elColor = System.Drawing.Color.FromArgb(CInt(Val(cValueTemp)))
                                                        End If

                                                    Case "GROSOR"
                                                        iPos = CInt(Val(cValueTemp))
                                                        ' A width outside 1–10 keeps the default of 1.
                                                        If funGene.funMates.InterCerrado(1, iPos, 10) Then
                                                            elGrosor = CByte(iPos)
                                                        End If
                                                End Select

                                                If nRegis >= iMot Then
                                                    ' Debe atribuirse el error.
                                                    GoTo L8
                                                End If
                                            Loop Until cNombre = "GROSOR"

                                            ' A representation is attached only while the chart is
                                            ' still valid. Settings that come after an invalid
                                            ' chart field are never attached.
                                            If todoBien Then
                                                If Not elGrafi Is Nothing Then
                                                    ' nItemSerie is the file's series number; posicionCargada turns
                                                    ' it into the position in listaVec, which holds only the
                                                    ' series that loaded, in file order.
                                                    If nItemSerie >= 0 Then
                                                        Dim elRepr As New clsRepresentaSerie(CType(listaVec.Item(posicionCargada(optionsLoadProy, nItemSerie)), clsSerieDatos))
                                                        elRepr.TipoRepresentacion = oTipoRepre
                                                        elRepr.miColor = elColor
                                                        elRepr.Grosor = elGrosor
                                                        elRepr.Visible = visible
                                                        elRepr.Activa = activo
                                                        elRepr.EjeVertical = nEjeVer
                                                        oRepreVector = elRepr
                                                        elGrafi.AddSerie(oRepreVector)
                                                    End If
                                                End If
                                            End If
                                        Case Else
                                    End Select

                                    estaLinea = CStr(losDatos(nRegis))
                                    nRegis += 1
                                    If estaLinea = "[FIN GRAFICOS]" Then
                                        Exit For
                                    End If
                                Loop Until estaLinea = "[FIN GRAFICO_" & iComo.ToString.Trim & "]" Or nRegis = iMot

                                If nRegis >= iMot Then GoTo L8

                                Application.DoEvents()
                                If unFrmBarraProgreso.CortaYa Then GoTo L8

                                With unFrmBarraProgreso
                                    .Aviso = APLI_TRASERO_ITEM_GRAFICO & " " & (iComo + 1).ToString & " " &
                                    APLI_GENE_ITEM_PREPOSI_DE & " " & nGraficos.ToString
                                    nProp = CInt(100 * ((nSeries + iComo + 1) / (nSeries + nGraficos)))
                                    .BarraAvance = nProp
                                    .BarraRotulo = nProp.ToString & " %"
                                End With

                                ' A chart with any invalid field is left out. Earlier and later
                                ' charts still load.
                                If todoBien Then
                                    If Not elGrafi Is Nothing Then
                                        ' The notes box built from the NOTAS keys is given to the
                                        ' chart only here, once its block is complete.
                                        elGrafi.SituacionNotas = oResp
                                        lisGrafis.Add(elGrafi)
                                    End If
                                End If
                            Next iComo

                            ' The file descriptor takes the project's current name, description,
                            ' filter and date, and the project's descriptor is then set from it.
                            eseArchivo.Nombre = Me.Nombre
                            eseArchivo.Descripcion = Me.Descripcion
                            eseArchivo.Filtro = Me.Filtro
                            eseArchivo.Fecha = Me.Fecha

                            Me.Archivo = eseArchivo.clonaClase

                            ' The name and description from the header replace the project's. An
                            ' empty value in the file has already become the new-project defaults.
                            Me.Nombre = elnombreAtendido
                            Me.Descripcion = laDescripcion
                            ' The project date is taken from the file itself through dameLaFecha,
                            ' not from the stamp on the first line.
                            Me.Fecha = dameLaFecha(eseArchivo.NombreCompleto)

                            ' La fecha de inicio y final del proyecto puede venir dada al revés o repetida.
                            Me.FechaInicio = funGene.funMates.fMin(laFechaInicio, laFechaFinal)
                            Me.FechaFinal = funGene.funMates.fMax(laFechaInicio, laFechaFinal)
                            Me.TratamientoTemporal = elTratamiento
                            Me.Intervalo = elIntervalo

                            ' Los vectores del proyecto.
                            Me.misSeries = New ArrayList
                            ' Series are re-added through AddSerie, so their IDEs run 1, 2, 3… in
                            ' load order and any duplicate names get suffixes.
                            For Each ovec As clsSerieDatosTempo In listaVec
                                Me.AddSerie(ovec)
                            Next

                            Me.misGraficos = New ArrayList
                            ' Los gráficos del proyecto.
                            For Each elGrafi In lisGrafis
                                ' Charts go through AddGrafico, which gives them Index 1, 2, 3…
                                ' and renames duplicates.
                                Me.AddGrafico(elGrafi)
                            Next
                            Application.DoEvents()

                            unFrmBarraProgreso.Aviso = APLI_GENE_AVISO102

                            nRetor = True
                        End If
                    End If
                End If

            End If

        End If
' Both success and every failure arrive here. The progress window is closed before any message box
' is shown.
L8:
        unFrmBarraProgreso.cerrarMe()
        unFrmBarraProgreso = Nothing

        ' A single message covers all load failures: a missing file, a short file, a bad header
        ' value, a cancel or a runtime error.
        If Not nRetor Then
            MsgBox(APLI_GENE_AVISO31 & " " & eseArchivo.NombreArchivo & ".",
            MsgBoxStyle.Exclamation, APLI_GENE_AVISO34)
        End If

        Return nRetor

    End Function
    ''' <summary>
    ''' Sets aside and rebuilds the folder _Series_&lt;name&gt;_&lt;ext&gt; beside the project file,
    ''' then writes one .s_xml file per temporal series. It stops at the first failed write,
    ''' puts the old folder back and returns False.
    ''' </summary>
    Public Function grabaSeries(eseArchivo As funGene.clsArchivo) As Boolean
        ' Graba archivo para cada serie temporal registrada en este proyecto.
        Dim laDir As String = "_Series_" & eseArchivo.NombreArchivo & "_" & eseArchivo.ExtensionArchivo
        Dim laDirPrevia As String = laDir & "_previo"
        Dim dirDatos As String = eseArchivo.PathBarra & laDir & "\"
        ' The current directory is saved before ChDir so the Finally can put it back even when a
        ' step throws.
        Dim dirActual As String = funGene.funGene.dirActual
        Dim oVec As clsSerieDatos
        Dim oVecTemp As clsSerieDatosTempo
        Dim Arch As funGene.clsArchivo
        Dim nRetor As Boolean = False
        Dim elNombre As String

        ' The process-wide current directory is changed because laDir is a relative path; the
        ' Finally restores it.
        ChDir((eseArchivo.PathArchivo))
        Try

        ' Borrado del directorio si ya existía.
        If buscaDir(laDirPrevia, FileAttribute.Directory) <> "" Then My.Computer.FileSystem.DeleteDirectory(laDirPrevia, FileIO.DeleteDirectoryOption.DeleteAllContents)
        If buscaDir(laDir, FileAttribute.Directory) <> "" Then
            ' The old folder is set aside. It comes back if a series fails, and is deleted with
            ' all its contents once every series is written.
            My.Computer.FileSystem.RenameDirectory(laDir, laDirPrevia)
        End If

        ' The folder is created fresh, so no file from an earlier save survives unless it is
        ' rewritten now.
        My.Computer.FileSystem.CreateDirectory(laDir)

        For Each oVec In Me.misSeries
            If oVec.TipoSerie = Tipo_Serie.Temporal Then
                oVecTemp = CType(oVec, clsSerieDatosTempo)
                ' Hyphens are dropped from the file name. Names that differ only by hyphens map to
                ' the same file name.
                elNombre = funGene.funCadenas.QuitaCaracter(oVecTemp.Nombre, "-"c)
                Arch = New funGene.clsArchivo(dirDatos & elNombre & ".s_xml", "", "", "")
                If Not oVecTemp.ficheroEscribe(Arch) Then
                    ' On a failed write, the partial new folder is deleted and the set-aside
                    ' folder, if any, is renamed back. The disk then holds the series files from
                    ' the previous save.
                    My.Computer.FileSystem.DeleteDirectory(laDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    If buscaDir(laDirPrevia, FileAttribute.Directory) <> "" Then My.Computer.FileSystem.RenameDirectory(laDirPrevia, laDir)
                    Return nRetor
                End If
                Arch = Nothing
            End If
        Next
        nRetor = True
        ' The backup is removed only after every temporal series has been written.
        If buscaDir(laDirPrevia, FileAttribute.Directory) <> "" Then My.Computer.FileSystem.DeleteDirectory(laDirPrevia, FileIO.DeleteDirectoryOption.DeleteAllContents)
        Finally
            ' Runs even when a folder operation throws. The exception still propagates to the
            ' caller after the directory is restored.
            ChDir(dirActual)
        End Try

        Return nRetor
    End Function
    ''' <summary>
    ''' Nothing is saved when compruebaCambios finds no change, and the result is then False.
    ''' Otherwise the result comes from funTrasero.guardaProyecto.
    ''' </summary>
    Public Overrides Function guardar() As Boolean
        Dim nRetor As Boolean

        If Not Me.compruebaCambios Then
            nRetor = False
        Else
            nRetor = funTrasero.guardaProyecto(Me)
        End If
        Return nRetor

    End Function
    ''' <summary>
    ''' IDEs are given as 1, 2, 3… in list order. The result is always True.
    ''' </summary>
    Public Function renumeraSeries() As Boolean
        Dim i As Integer = 0
        For Each objVec As clsSerieDatos In Me.misSeries
            i += 1 : objVec.IDE = i
        Next
        Return True
    End Function
    ''' <summary>
    ''' The same 1-based numbering as renumeraSeries, applied to chart Index. The result is always
    ''' True.
    ''' </summary>
    Public Function renumeraGraficos() As Boolean
        Dim i As Integer = 0
        Dim retorno As Boolean = True
        For Each objGraf As clsGrafico In Me.misGraficos
            i += 1 : objGraf.Index = i
        Next
        Return retorno
    End Function
    ''' <summary>
    ''' The decision to close is made by funTrasero.confirCerrar, which receives the change flag
    ''' from compruebaCambios and the warning text.
    ''' </summary>
    Public Overrides Function sePuedeCerrar() As Boolean
        ' Comprueba, antes de cerrar, si hay que avisar de posibles cambios en el proyecto,
        ' lo que supone que no se puede cerrar. Si retorna "True" es que ya procede el cierre.
        Dim sHayCambio As Boolean = Me.compruebaCambios

        Return funTrasero.confirCerrar(Me, sHayCambio, APLI_GENE_AVISO80 & "." & vbCrLf & APLI_GENE_AVISO80_1)
    End Function
    ''' <summary>
    ''' Turns a file series number into a position in listaVec by counting loaded series before it.
    ''' With flags [True, False, True], item 2 gives position 1, since item 1 did not load.
    ''' </summary>
    Private Shared Function posicionCargada(flags As Boolean(), nItem As Integer) As Integer
        Dim n As Integer = 0
        For i As Integer = 0 To nItem - 1
            If flags(i) Then n += 1
        Next
        Return n
    End Function
End Class  ' Fin de la clase.
