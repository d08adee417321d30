' Keeps a project of time series and charts together with its date range, time treatment, interval
' and date format. Series enter through AddSerie, either as objects or built from a file, and
' charts enter through AddGrafico. Both lists keep unique names and a 1-based position number,
' which removals renumber. Saving runs through ficheroEscribe: grabaSeries first writes each
' temporal series to its own text file in a folder beside the project, and then the project itself
' is written as text lines with header, series and chart blocks. compruebaCambios,
' CompruebaSeriesGrabadas and sePuedeCerrar combine the project's and the series' change flags to
' ask the user before saving or closing.
Imports System.Windows.Forms
Imports funGene.funGene
Imports funGene.funMates
Imports braraZo.funVarios
Imports funGene.funDeclara
Imports Microsoft.VisualBasic
<Serializable()> _
Public Class clsProyectoTrasero
    Inherits funGene.clsProyecto
    Implements ITratamientoTempo, IConSeries

    ''' <summary>
    ''' iniciaClase sets these to 1 January 1950 and the current time. ficheroEscribe writes them as
    ''' dd/MM/yyyy, so the time of day is not kept in the project file.
    ''' </summary>
    Private _fechaInicio As DateTime
    Private _fechaFinal As DateTime
    Public Property FechaFinal() As DateTime
        Get
            Return _fechaFinal
        End Get
        Set(ByVal nueva As DateTime)
            ' The new date is stored only when InterCerrado accepts it against the 1900 and 2100
            ' bounds. Otherwise the setter leaves the previous date in place without any error.
            If InterCerrado(#1/1/1900#, nueva, #1/1/2100#) Then _fechaFinal = nueva
        End Set
    End Property
    Public Property FechaInicio() As DateTime
        Get
            Return _fechaInicio
        End Get
        Set(ByVal nueva As DateTime)
            If InterCerrado(#1/1/1900#, nueva, #1/1/2100#) Then _fechaInicio = nueva
        End Set
    End Property
    ''' <summary>
    ''' Starts as Tratamiento_Temporal.diario in iniciaClase. The header's TRATAMIENTO line writes
    ''' it with CStr.
    ''' </summary>
    Private oTratamientoTemp As Tratamiento_Temporal
    Private numInter As Int32
    ''' <summary>
    ''' iniciaClase fills this from funTrasero.formatoFecha for the current time treatment.
    ''' </summary>
    Private _formatoFecha As String
    Public Property FormatoFecha As String
        Get
            Return _formatoFecha
        End Get
        Set(ByVal value As String)
            Try
                ' A format is accepted only if the current time, formatted with it, converts back
                ' to a Date. If the conversion throws, the empty Catch swallows it and the
                ' previous format stays.
                Dim fecha As Date = Format(Now, value)
                _formatoFecha = value
            Catch ex As Exception
            End Try
        End Set
    End Property
    Public Property Intervalo() As Int32
        Get
            Return numInter
        End Get
        Set(ByVal value As Int32)
            numInter = value
            ' The first assignment is overwritten at once. Only the value returned by fMax(1,
            ' fMin(value, 30)) is kept.
            numInter = funGene.funMates.fMax(1, funGene.funMates.fMin(value, 30))
        End Set
    End Property
    Public Property TratamientoTemporal() As Tratamiento_Temporal Implements ITratamientoTempo.TratamientoTemporal
        Get
            Return oTratamientoTemp
        End Get
        Set(ByVal value As Tratamiento_Temporal)
            oTratamientoTemp = value
        End Set
    End Property
    Public Function fechaUltimoDato() As DateTime
        ' Hands the whole project to the funTrasero module, which works out the date.
        Return funTrasero.fechaUltimoDato(Me)
    End Function
    ''' <summary>
    ''' Holds the project's series in order. Each series' IDE equals its 1-based position, which
    ''' AddSerie and renumeraSeries maintain, while ItemSerie uses 0-based indexes into the same
    ''' list.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItem("Serie", GetType(clsSerieDatos)), System.Xml.Serialization.XmlArray("SeriesProyecto")> Private misSeries As ArrayList
    ''' <summary>
    ''' The name is made unique first. With a series "Lluvia" already present, a second "Lluvia" is
    ''' stored as "Lluvia_1". False is returned only when the checked name comes back empty, and in
    ''' that case the series is not added.
    ''' </summary>
    Public Function AddSerie(ByVal esaSerie As clsSerieDatosTempo) As Boolean
        Dim nombre As String = compruebaNombreSeries(esaSerie.Nombre)
        If nombre <> "" Then
            ' IDE becomes Count + 1 before the Add, so it matches the series' 1-based place at the
            ' end of the list.
            esaSerie.IDE = misSeries.Count + 1
            esaSerie.Nombre = nombre
            misSeries.Add(esaSerie)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns a status byte. The value is 2 only when the file passes fExisteArchi with code 2 and
    ''' the series built from it is added. Any other code from fExisteArchi is passed back
    ''' unchanged.
    ''' </summary>
    Public Function AddSerie(ByVal oArchivo As funGene.clsArchivo) As Byte Implements IConSeries.AddSerie
        Dim nombreArchivos As String = ""
        Dim res As Byte = 1
        Err.Clear()
        Try
            res = braraZo.funVarios.fExisteArchi(oArchivo, nombreArchivos)
            If res = 2 Then
                ' The status drops to 1 and goes back up to 2 only after the new series is
                ' actually added, so a file that reads as type Ninguna, or a failed add, reports
                ' 1.
                res = 1
                Dim nuevaSerie As clsSerieDatosTempo = New clsSerieDatosTempo(oArchivo)
                If nuevaSerie.TipoSerieTemporal <> funDeclara.Tipo_Serie_Temporal.Ninguna Then
                    If AddSerie(nuevaSerie) Then res = 2
                End If
            End If
            Return res
        Catch
            Return res
        End Try
    End Function
    ''' <summary>
    ''' The charts in order. Each chart's Index is its 1-based position, kept by AddGrafico and
    ''' renumeraGraficos.
    ''' </summary>
    <System.Xml.Serialization.XmlArray("GraficosProyecto"), System.Xml.Serialization.XmlArrayItem("Grafico", GetType(clsGrafico))> Private misGraficos As ArrayList
    Public Function AddGrafico(ByVal eseGrafico As clsGrafico) As Boolean
        ' The name goes through the same suffix rule as series names. Only a non-empty checked
        ' name leads to the chart being stored with Index = Count + 1.
        Dim nombre As String = compruebaNombreGrafis(eseGrafico.Nombre)
        If nombre <> "" Then
            eseGrafico.Index = misGraficos.Count + 1
            eseGrafico.Nombre = nombre
            misGraficos.Add(eseGrafico)
        End If
        Return True
    End Function
    <System.Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property CuentaGraficos As Int32
        Get
            Return misGraficos.Count
        End Get
    End Property
    <System.Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property CuentaSeries As Int32
        Get
            Return misSeries.Count
        End Get
    End Property
    ''' <summary>
    ''' Returns the list object itself. Adding or removing through it skips the name check and
    ''' renumbering that AddGrafico and RemoveGrafico perform.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property EnumeraGraficos() As ArrayList
        Get
            Return misGraficos
        End Get
    End Property
    <System.Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property EnumeraSeries() As ArrayList
        Get
            Return misSeries
        End Get
    End Property
    Public Function ItemGrafico(ByVal nIndex As Integer) As clsGrafico
        ' The index here is 0-based, so ItemGrafico(0) returns the chart whose Index is 1. Any
        ' index outside 0 to Count - 1 gives Nothing.
        If misGraficos.Count > 0 AndAlso InterCerrado(0, nIndex, misGraficos.Count - 1) Then
            Return misGraficos.Item(nIndex)
        Else
            Return Nothing
        End If
    End Function
    Public Function ItemGrafico(ByVal eseGrafico As clsGrafico) As Integer
        ' ArrayList.IndexOf returns the 0-based position, or -1 when the chart is not in the list.
        Return misGraficos.IndexOf(eseGrafico)
    End Function
    Public Function ItemSerie(ByVal nIndex As Integer) As clsSerieDatos Implements IConSeries.ItemSerie
        ' The index is 0-based, one less than the series' IDE. Outside the range, or on an empty
        ' list, the result is Nothing.
        If misSeries.Count > 0 AndAlso InterCerrado(0, nIndex, misSeries.Count - 1) Then Return misSeries.Item(nIndex) Else Return Nothing
    End Function
    Public Function ItemSerie(ByVal esaSerie As clsSerieDatos) As Integer Implements IConSeries.ItemSerie
        Return misSeries.IndexOf(esaSerie)
    End Function
    ''' <summary>
    ''' ArrayList.Remove does nothing when the series is absent. The renumbering then closes any
    ''' gap: removing the second of three series leaves IDE 1 and 2.
    ''' </summary>
    Public Function RemoveSerie(ByVal esaSerie As clsSerieDatos) As Boolean
        misSeries.Remove(esaSerie)
        Return renumeraSeries()
    End Function
    Public Function RemoveGrafico(ByVal eseGrafi As clsGrafico) As Boolean
        misGraficos.Remove(eseGrafi)
        Return renumeraGraficos()
    End Function
    ''' <summary>
    ''' iniciaClase runs before eseExe is set, so the defaults never depend on the assembly.
    ''' </summary>
    Public Sub New(ByVal _eseExe As Reflection.Assembly)
        MyBase.New()

        iniciaClase()
        eseExe = _eseExe
    End Sub
    ''' <summary>
    ''' Me.New has already applied the defaults. They are applied again when no file name is given,
    ''' and also when ficheroLee fails, so a partly read file does not leave mixed state.
    ''' </summary>
    Public Sub New(ByVal eseArchivo As funGene.clsArchivo, ByVal _eseExe As Reflection.Assembly)
        Me.New(_eseExe)
        If eseArchivo Is Nothing OrElse eseArchivo.NombreCompleto = "" Then
            iniciaClase()
        Else
            If Not ficheroLee(eseArchivo) Then iniciaClase()
        End If
        eseExe = _eseExe
    End Sub
    ''' <summary>
    ''' The copy is built with this project's assembly and then filled by copiaClase with
    ''' bClonaDatos set to True.
    ''' </summary>
    Public Overrides Function clonaClase() As funGene.clsProyecto
        Dim oProTrasero As clsProyectoTrasero = New clsProyectoTrasero(EnsambladoProyecto)
        oProTrasero.copiaClase(Me, True)
        Return oProTrasero
    End Function
    ''' <summary>
    ''' Scalar settings are copied directly. The two lists are rebuilt from clones through AddSerie
    ''' and AddGrafico, so the copy gets fresh IDE and Index numbers and its own uniqueness checks.
    ''' bClonaDatos is passed only to the base copy.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsProyectoTrasero, ByVal bClonaDatos As Boolean)
        MyBase.copiaClase(oClaseOri, bClonaDatos)
        _fechaInicio = oClaseOri._fechaInicio
        _fechaFinal = oClaseOri._fechaFinal
        oTratamientoTemp = oClaseOri.oTratamientoTemp
        _formatoFecha = oClaseOri._formatoFecha
        numInter = oClaseOri.numInter
        misSeries = New ArrayList
        For Each unaSerie As clsSerieDatos In oClaseOri.misSeries
            AddSerie(unaSerie.clonaClase())
        Next
        misGraficos = New ArrayList
        For Each unGrafico As clsGrafico In oClaseOri.misGraficos
            AddGrafico(unGrafico.clonaClase())
        Next
    End Sub
    ''' <summary>
    ''' Shadows hides the base iniciaClase instead of overriding it, so a call made through a
    ''' base-class reference runs only the base version. This version sets the file's name,
    ''' description and filter, the default dates, daily treatment, interval 1, the matching date
    ''' format and two empty lists.
    ''' </summary>
    Protected Shadows Sub iniciaClase()
        MyBase.iniciaClase()
        _miArchivo.Nombre = APLI_TRASERO_NUEVOPROYECTO
        _miArchivo.Descripcion = APLI_TRASERO_PROYECTO
        _miArchivo.Filtro = APLI_TRASERO_FILTROPROYECTO
        _fechaInicio = #1/1/1950#
        _fechaFinal = Now
        oTratamientoTemp = Tratamiento_Temporal.diario
        numInter = 1
        _formatoFecha = funTrasero.formatoFecha(oTratamientoTemp)
        misSeries = New ArrayList
        misGraficos = New ArrayList
    End Sub
    ''' <summary>
    ''' Unsaved state is the project's own HayCambios or any series' HayCambios. Charts are not
    ''' inspected, and the loop stops at the first changed series.
    ''' </summary>
    Public Function compruebaCambios() As Boolean
        Dim resul As Boolean = HayCambios
        If resul = False Then
            For Each unaSerie As clsSerieDatos In misSeries
                If unaSerie.HayCambios Then
                    resul = True
                    Exit For
                End If
            Next
        End If
        Return resul
    End Function
    ''' <summary>
    ''' The suffix is always added to the original name, not stacked. With "G" and "G_1" taken, the
    ''' loop tries "G_1" and then "G_2", and returns "G_2". A name that is not in use comes back
    ''' unchanged.
    ''' </summary>
    Public Function compruebaNombreGrafis(ByVal eseNombreGrafico As String) As String
        Dim i As Int32
        Dim resul As String = eseNombreGrafico
        While existeNombreGrafi(resul)
            i += 1
            resul = eseNombreGrafico & "_" & i.ToString()
        End While
        eseNombreGrafico = resul
        Return eseNombreGrafico
    End Function
    ''' <summary>
    ''' Same rule as for charts: "S" in use gives "S_1", then "S_2" and so on, until a name that no
    ''' series has.
    ''' </summary>
    Public Function compruebaNombreSeries(ByVal eseNombreSerie As String) As String
        Dim i As Int32
        Dim resul As String = eseNombreSerie
        While existeNombreSerie(resul)
            i += 1
            resul = eseNombreSerie & "_" & i.ToString()
        End While
        eseNombreSerie = resul
        Return eseNombreSerie
    End Function
    Public Function existeNombreGrafi(ByVal eseNombre As String) As Boolean
        For Each unGrafico As clsGrafico In misGraficos
            If unGrafico.Nombre = eseNombre Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' The chart itself is skipped by reference, so this answers whether a rename would clash with
    ''' some other chart, even when the chart is already in the list.
    ''' </summary>
    Public Function existeNombreGrafi(ByVal eseGrafi As clsGrafico) As Boolean
        Dim nombre As String = eseGrafi.Nombre
        For Each unGrafico As clsGrafico In misGraficos
            If unGrafico IsNot eseGrafi Then
                If unGrafico.Nombre = nombre Then Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Shadows hides a same-named base member. Calls through a clsProyectoTrasero or IConSeries
    ''' reference reach this list-based check.
    ''' </summary>
    Public Shadows Function existeNombreSerie(ByVal eseNombre As String) As Boolean Implements IConSeries.existeNombreSerie
        For Each unaSerie As clsSerieDatos In misSeries
            If unaSerie.Nombre = eseNombre Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Skips the series itself by reference, so a series already in the list does not clash with
    ''' its own name.
    ''' </summary>
    Public Shadows Function existeNombreSerie(ByVal esaSerie As clsSerieDatos) As Boolean Implements IConSeries.existeNombreSerie
        Dim nombre As String = esaSerie.Nombre
        For Each unaSerie As clsSerieDatos In misSeries
            If unaSerie IsNot esaSerie Then
                If unaSerie.Nombre = nombre Then Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Asks once for each changed series. Yes saves it, No skips it, and Cancel or a failed write
    ''' returns False at once without asking about the rest. True means every series was either
    ''' saved or skipped.
    ''' </summary>
    Public Function CompruebaSeriesGrabadas() As Boolean Implements IConSeries.CompruebaSeriesGrabadas
        Dim carpeta As String = Archivo.PathBarra()
        For Each unaSerie As clsSerieDatos In misSeries
            If unaSerie.HayCambios Then
                Dim resp As MsgBoxResult = MsgBox(APLI_TRASERO_AVISO27_1 & " " & unaSerie.Nombre & " " & APLI_GENE_AVISO80_2 & _
                    "." & vbCrLf & APLI_GENE_AVISO80_1, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation, APLI_GENE_AVISO11)
                Select Case resp
                    Case MsgBoxResult.Yes
                        ' A series with no file yet gets one named after the series, in carpeta.
                        ' carpeta starts at the project's folder and afterwards follows the folder
                        ' of the last series saved.
                        If unaSerie.Archivo.NombreCompleto = "" Then unaSerie.Archivo = New funGene.clsArchivo(carpeta, unaSerie.Nombre, unaSerie.Descripcion, unaSerie.Filtro)
                        If Not unaSerie.ficheroEscribe() Then Return False
                        carpeta = unaSerie.Archivo.PathBarra()
                    Case MsgBoxResult.No
                    Case MsgBoxResult.Cancel
                        Return False
                End Select
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Returns True only when the series files and then the project file are fully written. Every
    ''' failure path shows the generic save-failed message and restores the cursor it saved at
    ''' entry.
    ''' </summary>
    Public Overrides Function ficheroEscribe(ByVal eseArchivo As funGene.clsArchivo) As Boolean
        Dim ensamblado As String = EnsambladoProyecto.Location
        Dim i, k, numS, numG, ultimaS, ultimaG As Int32
        Dim miCursor As Cursor = Cursor.Current
        Dim deboEscribir As Boolean = False
        Dim lineas As String()
        Dim escritor As IO.StreamWriter
        Dim infoVersión As String
        Dim fechaEscribir As DateTime
        Cursor.Current = Cursors.WaitCursor
        Err.Clear()
        Try
            ' A full name over 259 characters is rejected with an error box. deboEscribir stays
            ' False, so the generic failure message below follows it.
            If eseArchivo.NombreCompleto.Length > 259 Then
                MessageBox.Show(funGene.funExtensiones.ToUpperFirst(APLI_GENE_ITEM_ERROR) & ". " & eseArchivo.NombreCompleto _
                                & " " & APLI_GENE_AVISO15.ToLower(), APLI_GENE_AVISO33, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Series files are written first. If any of them fails, nothing below runs and the
                ' failure message is shown, so the old project file stays on disk.
            ElseIf grabaSeries(eseArchivo) Then
                ' Upper bound for the line array, fixed before any line is filled: 15 + (13 +
                ' charts × 100) × series + charts × 100 + 200. With 3 series and 2 charts that is
                ' 15 + 213 × 3 + 200 + 200 = 1054, so lineas holds indexes 0 to 1054. A k past the
                ' end throws, and the Catch reports the save as failed.
                numG = (15 + (13 + misGraficos.Count * 100) * misSeries.Count + misGraficos.Count * 100 + 200)
                ReDim lineas(numG)
                ' The version in the first line is the major.minor file version of the assembly at
                ' EnsambladoProyecto.Location.
                infoVersión = Diagnostics.FileVersionInfo.GetVersionInfo(ensamblado).FileMajorPart & "." & Diagnostics.FileVersionInfo.GetVersionInfo(ensamblado).FileMinorPart
                fechaEscribir = Now
                k = 0
                lineas(k) = "Archivo de Proyecto del Trasero " & infoVersión & " " & Format(fechaEscribir, "dd/MM/yyyy HH:mm:ss")
                k += 1
                lineas(k) = "[INICIO CABECERA]"
                k += 1
                lineas(k) = " FICHERO:     " & eseArchivo.NombreCompleto
                k += 1
                lineas(k) = " NOMBRE:      " & Nombre
                k += 1
                lineas(k) = " DESCRIPCIÓN: " & Descripcion
                k += 1
                lineas(k) = " DESDE:       " & Format(FechaInicio, "dd/MM/yyyy")
                k += 1
                lineas(k) = " HASTA:       " & Format(FechaFinal, "dd/MM/yyyy")
                k += 1
                lineas(k) = " TRATAMIENTO: " & CStr(TratamientoTemporal)
                k += 1
                lineas(k) = " INTERVALO:   " & CStr(Intervalo)
                k += 1
                lineas(k) = " SERIES:      " & CStr(misSeries.Count)
                ' The position of the SERIES line is stored so it can be rewritten after the loop.
                ' The count written now includes non-temporal series, and the later rewrite uses
                ' numS, the number of series blocks actually written.
                ultimaS = k
                k += 1
                lineas(k) = " GRAFICOS:    " & CStr(misGraficos.Count)
                ultimaG = k
                k += 1
                lineas(k) = "[FIN CABECERA]"
                k += 1
                lineas(k) = "[INICIO SERIES]"
                numS = 0
                For Each unaSerie As clsSerieDatos In misSeries
                    ' Only temporal series are written. numS numbers them 0, 1, 2… without gaps,
                    ' so SERIE_n refers to the n-th temporal series and not to its place in
                    ' misSeries.
                    If unaSerie.TipoSerie = Tipo_Serie.Temporal Then
                        Dim serieTempo As clsSerieDatosTempo = unaSerie
                        k += 1
                        lineas(k) = "[INICIO SERIE_" & CStr(numS) & "]"
                        k += 1
                        lineas(k) = " ORIGEN:      " & serieTempo.Archivo.NombreCompleto
                        k += 1
                        lineas(k) = " NOMBRE:      " & serieTempo.Nombre
                        k += 1
                        lineas(k) = " LATITUD:     " & CStr(serieTempo.Latitud)
                        k += 1
                        lineas(k) = " TIPO_SERIE:  " & CStr(serieTempo.TipoSerieTemporal)
                        k += 1
                        lineas(k) = " UNIDADES:    " & CStr(serieTempo.Unidades)
                        k += 1
                        lineas(k) = " TIPO_DATOS:  " & CStr(serieTempo.TipoValor)
                        k += 1
                        lineas(k) = " TRATAMIENTO: " & CStr(serieTempo.TratamientoTemporal)
                        k += 1
                        lineas(k) = " INTERVALO:   " & CStr(serieTempo.Intervalo)
                        k += 1
                        lineas(k) = " F_INICIO:    " & Format(serieTempo.FechaInicio, "dd/MM/yyyy")
                        k += 1
                        lineas(k) = " N_DATOS:     " & CStr(serieTempo.NumeroDatos)
                        k += 1
                        lineas(k) = " N_DATOSBIEN: " & CStr(serieTempo.NumeroDatosBuenos)
                        k += 1
                        lineas(k) = "[FIN SERIE_" & CStr(numS) & "]"
                        numS += 1
                    End If
                Next
                k += 1
                lineas(k) = "[FIN SERIES]"
                k += 1
                lineas(k) = "[INICIO GRAFICOS]"
                ' numG held the array bound until now. The array is already sized, so numG is
                ' reused as the counter of chart blocks written.
                numG = 0
                For Each unGrafico As clsGrafico In misGraficos
                    If unGrafico.TipoDeSeries = Tipo_Serie.Temporal Then
                        k += 1
                        lineas(k) = "[INICIO GRAFICO_" & CStr(numG) & "]"
                        k += 1
                        lineas(k) = " TIPO:        " & CStr(unGrafico.TipoDeSeries)
                        k += 1
                        lineas(k) = " NOMBRE:      " & unGrafico.Nombre
                        k += 1
                        lineas(k) = " TITULO:      " & unGrafico.TituloGrafico.Texto
                        k += 1
                        lineas(k) = " TITULO_SN:   " & cBool2String(unGrafico.MostrarTituloGrafico)
                        k += 1
                        lineas(k) = " DESDE:       " & Format(unGrafico.FechaInicio, "dd/MM/yyyy")
                        k += 1
                        lineas(k) = " HASTA:       " & Format(unGrafico.FechaFinal, "dd/MM/yyyy")
                        k += 1
                        lineas(k) = " TRATAMIENTO: " & CStr(unGrafico.TratamientoTemporal)
                        k += 1
                        lineas(k) = " INTERVALO:   " & CStr(unGrafico.Intervalo)
                        k += 1
                        lineas(k) = " BORDE_IZDO:  " & CStr(unGrafico.bordeIzquierdo)
                        k += 1
                        lineas(k) = " BORDE_SUP:   " & CStr(unGrafico.bordeSuperior)
                        k += 1
                        lineas(k) = " BORDE_DCHO:  " & CStr(unGrafico.bordeDerecho)
                        k += 1
                        lineas(k) = " BORDE_INF:   " & CStr(unGrafico.bordeInferior)
                        k += 1
                        lineas(k) = " MARCO:       " & cBool2String(unGrafico.marcoGrafica)
                        'eje horizontal
                        k += 1
                        lineas(k) = " FORM_E_HORI: " & unGrafico.FormatoEjeHorizontal
                        k += 1
                        lineas(k) = " EJE_HORI:    " & cBool2String(unGrafico.EjeX.Visible)
                        k += 1
                        lineas(k) = " DIVI_HORI:   " & cBool2String(unGrafico.EjeX.VerDivisiones)
                        k += 1
                        lineas(k) = " ROTU_HORI:   " & unGrafico.RotuloHorizontal
                        k += 1
                        lineas(k) = " TITU_HORI:   " & cBool2String(unGrafico.EjeX.VerTituloEje)
                        k += 1
                        lineas(k) = " ESCLOG_HORI: " & cBool2String(unGrafico.EjeX.EscalaLogaritmica)
                        k += 1
                        lineas(k) = " CERO_HORI:   " & cBool2String(unGrafico.EjeX.Obliga0)
                        k += 1
                        lineas(k) = " TOPE_X:      " & cBool2String(unGrafico.EjeX.TopeZoom)
                        k += 1
                        lineas(k) = " FIJA_E_HORI: " & cBool2String(unGrafico.EjeX.EscalaFija)
                        k += 1
                        lineas(k) = " ZOOM_MAX_X:  " & CStr(unGrafico.EjeX.ZoomMax)
                        k += 1
                        lineas(k) = " ZOOM_MIN_X:  " & CStr(unGrafico.EjeX.ZoomMin)
                        k += 1
                        lineas(k) = " FIJA_I_HORI: " & cBool2String(unGrafico.EjeX.FijarIntervaloEntreDivisiones)
                        k += 1
                        lineas(k) = " PASO_HORI:   " & CStr(unGrafico.EjeX.PasoEntreDivisiones)
                        'eje vertical
                        k += 1
                        lineas(k) = " FORM_E_VERT: " & unGrafico.FormatoEjeVertical
                        k += 1
                        lineas(k) = " EJE_VERT:    " & cBool2String(unGrafico.EjeY.Visible)
                        k += 1
                        lineas(k) = " DIVI_VERT:   " & cBool2String(unGrafico.EjeY.VerDivisiones)
                        k += 1
                        lineas(k) = " ROTU_VERT:   " & unGrafico.RotuloVertical
                        k += 1
                        lineas(k) = " TITU_VERT:   " & cBool2String(unGrafico.EjeY.VerTituloEje)
                        k += 1
                        lineas(k) = " ESCLOG_VERT: " & cBool2String(unGrafico.EjeY.EscalaLogaritmica)
                        k += 1
                        lineas(k) = " CERO_VERT:   " & cBool2String(unGrafico.EjeY.Obliga0)
                        k += 1
                        lineas(k) = " TOPE_Y:      " & cBool2String(unGrafico.EjeY.TopeZoom)
                        k += 1
                        lineas(k) = " FIJA_E_VERT: " & cBool2String(unGrafico.EjeY.EscalaFija)
                        k += 1
                        lineas(k) = " ZOOM_MAX_Y:  " & CStr(unGrafico.EjeY.ZoomMax)
                        k += 1
                        lineas(k) = " ZOOM_MIN_Y:  " & CStr(unGrafico.EjeY.ZoomMin)
                        k += 1
                        lineas(k) = " FIJA_I_VERT: " & cBool2String(unGrafico.EjeY.FijarIntervaloEntreDivisiones)
                        k += 1
                        lineas(k) = " PASO_VERT:   " & CStr(unGrafico.EjeY.PasoEntreDivisiones)
                        'eje vertical 2
                        k += 1
                        lineas(k) = " FORM_E_VT_2: " & unGrafico.SegundoEjeVertical.FormatoDatos
                        k += 1
                        lineas(k) = " EJE_VER_2:   " & cBool2String(unGrafico.SegundoEjeVertical.Visible)
                        k += 1
                        lineas(k) = " DIVI_VER_2:  " & cBool2String(unGrafico.SegundoEjeVertical.VerDivisiones)
                        k += 1
                        lineas(k) = " ROTU_VER_2:  " & unGrafico.SegundoEjeVertical.TituloEje.Texto
                        k += 1
                        lineas(k) = " TITU_VER_2:  " & cBool2String(unGrafico.SegundoEjeVertical.VerTituloEje)
                        k += 1
                        lineas(k) = " ESCLG_VER_2: " & cBool2String(unGrafico.SegundoEjeVertical.EscalaLogaritmica)
                        k += 1
                        lineas(k) = " CERO_VER_2:  " & cBool2String(unGrafico.SegundoEjeVertical.Obliga0)
                        k += 1
                        lineas(k) = " TOPE_Y_2:    " & cBool2String(unGrafico.SegundoEjeVertical.TopeZoom)
                        k += 1
                        lineas(k) = " FIJ_E_VER_2: " & cBool2String(unGrafico.SegundoEjeVertical.EscalaFija)
                        k += 1
                        lineas(k) = " ZOOM_MAX_Y2: " & CStr(unGrafico.SegundoEjeVertical.ZoomMax)
                        k += 1
                        lineas(k) = " ZOOM_MIN_Y2: " & CStr(unGrafico.SegundoEjeVertical.ZoomMin)
                        k += 1
                        lineas(k) = " FIJ_I_VER_2: " & cBool2String(unGrafico.SegundoEjeVertical.FijarIntervaloEntreDivisiones)
                        k += 1
                        lineas(k) = " PASO_VER_2:  " & CStr(unGrafico.SegundoEjeVertical.PasoEntreDivisiones)
                        k += 1
                        lineas(k) = " NOTAS_TEXTO: " & unGrafico.TextoEnNotas
                        k += 1
                        lineas(k) = " NOTAS_TITU:  " & unGrafico.TituloEnNotas
                        k += 1
                        lineas(k) = " NOTAS_VER:   " & cBool2String(unGrafico.SituacionNotas.Visible)
                        k += 1
                        lineas(k) = " NOTAS_IZDA:  " & CStr(unGrafico.SituacionNotas.R.X)
                        k += 1
                        lineas(k) = " NOTAS_ARRI:  " & CStr(unGrafico.SituacionNotas.R.Y)
                        k += 1
                        lineas(k) = " NOTAS_ANCO:  " & CStr(unGrafico.SituacionNotas.R.Width)
                        k += 1
                        lineas(k) = " NOTAS_ALTO:  " & CStr(unGrafico.SituacionNotas.R.Height)
                        k += 1
                        lineas(k) = " NUM_SERIES:  " & CStr(unGrafico.Count)
                        ' For each series shown in the chart, i becomes its position among the
                        ' temporal series only, matching the numS numbering above. With misSeries
                        ' holding T0, a non-temporal series and then T1, a reference to T1 gives i
                        ' = 1.
                        For Each representada As clsRepresentaSerie In unGrafico.Enumera
                            Dim esaRepresentada As clsRepresentaSerie = representada
                            i = 0
                            For Each unaSerie As clsSerieDatos In misSeries
                                If unaSerie.TipoSerie = Tipo_Serie.Temporal Then
                                    If unaSerie Is esaRepresentada.SerieDatos Then Exit For
                                    i += 1
                                End If
                            Next
                            ' When the referenced series is not among the temporal ones, the inner
                            ' loop runs to the end with i equal to numS, and the series is left
                            ' out. NUM_SERIES still counts every series in the chart, so it can be
                            ' larger than the number of SERIE entries that follow.
                            If i < numS Then
                                k += 1
                                lineas(k) = " SERIE:       " & i.ToString()
                                k += 1
                                lineas(k) = " ACTIVO:      " & cBool2String(esaRepresentada.Activa)
                                k += 1
                                lineas(k) = " VISIBLE:     " & cBool2String(esaRepresentada.Visible)
                                k += 1
                                lineas(k) = " EJE:         " & CStr(esaRepresentada.EjeVertical)
                                k += 1
                                lineas(k) = " TIPO_REPRE:  " & CStr(esaRepresentada.TipoRepresentacion)
                                k += 1
                                ' The colour is stored as its signed 32-bit ARGB value.
                                lineas(k) = " COLOR:       " & CStr(esaRepresentada.miColor.ToArgb())
                                k += 1
                                lineas(k) = " GROSOR:      " & CStr(esaRepresentada.Grosor)
                            End If
                        Next
                        k += 1
                        lineas(k) = "[FIN GRAFICO_" & CStr(numG) & "]"
                        numG += 1
                    End If
                Next
                k += 1
                lineas(k) = "[FIN GRAFICOS]"
                ' These two rewrites put the counts of blocks actually written into the header
                ' lines kept at ultimaS and ultimaG.
                lineas(ultimaS) = " SERIES:      " & CStr(numS)
                lineas(ultimaG) = " GRAFICOS:    " & CStr(numG)
                ' The lines go to a temporary file first, and only a complete one replaces the
                ' project file. Encoding.Default is the system ANSI code
                ' page, so the file must be read back with the same encoding to keep accented
                ' text.
                Dim archivoTemporal As String = System.IO.Path.GetTempFileName()
                escritor = New System.IO.StreamWriter(archivoTemporal, False, System.Text.Encoding.Default)
                ' Only indexes 0 to k are written. The unused tail of the oversized array is
                ' ignored.
                For i = 0 To k
                    escritor.WriteLine(lineas(i))
                Next
                escritor.Close()
                escritor.Dispose()
                ' Any existing project file is deleted before the copy. The copy also overwrites
                ' its target, so the file is replaced either way.
                If funGene.buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then Kill(eseArchivo.NombreCompleto)
                System.IO.File.Copy(archivoTemporal, eseArchivo.NombreCompleto, True)
                System.IO.File.Delete(archivoTemporal)
                ' Once the file is on disk, the file object takes the project's name, description,
                ' filter and write time. A clone of it becomes _miArchivo, which later calls see
                ' as the project's file.
                eseArchivo.Nombre = Nombre
                eseArchivo.Descripcion = Descripcion
                eseArchivo.Filtro = Filtro
                eseArchivo.Fecha = fechaEscribir
                _miArchivo = eseArchivo.clonaClase
                deboEscribir = True
            End If
            If Not deboEscribir Then
                MsgBox(APLI_GENE_AVISO32 & " " & eseArchivo.NombreArchivo() & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO33)
            End If
            Cursor.Current = miCursor
            Return deboEscribir
        Catch
            If Not deboEscribir Then
                MsgBox(APLI_GENE_AVISO32 & " " & eseArchivo.NombreArchivo() & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO33)
            End If
            Cursor.Current = miCursor
            Return deboEscribir
        End Try
    End Function
    ''' <summary>
    ''' ChDir moves into the project's folder so the relative folder names below resolve there. Both
    ''' return paths shown change back to the previous directory before returning.
    ''' </summary>
    Public Function grabaSeries(ByVal eseArchivo As funGene.clsArchivo) As Boolean
        ' The folder name is built from the project file's name and extension. The full path with
        ' a trailing backslash is used for the series files, and the relative name is used for the
        ' folder operations.
        Dim nombreSubDir As String = "_Series_" & eseArchivo.NombreArchivo() & "_" & eseArchivo.ExtensionArchivo()
        Dim nombreSubDirCompleto = eseArchivo.PathBarra() & nombreSubDir & "\"
        Dim nombreSubDirPrevio As String = nombreSubDir & "_previo"
        Dim dirPrincipal As String = dirActual()
        Dim deboEscribir As Boolean = False
        Dim nombre As String
        Dim oFichero As funGene.clsArchivo
        ChDir(eseArchivo.PathArchivo)
        ' The series folder is set aside and then recreated, so files of series no longer in the
        ' project do not remain. The old folder comes back if a series fails, and is deleted with
        ' all its contents once every series is written.
        If funGene.buscaDir(nombreSubDirPrevio, FileAttribute.Directory) <> "" Then My.Computer.FileSystem.DeleteDirectory(nombreSubDirPrevio, FileIO.DeleteDirectoryOption.DeleteAllContents)
        ' Any earlier folder is renamed to the _previo name, and a leftover _previo folder is
        ' removed first so the rename has a free target.
        If funGene.buscaDir(nombreSubDir, FileAttribute.Directory) <> "" Then My.Computer.FileSystem.RenameDirectory(nombreSubDir, nombreSubDirPrevio)
        My.Computer.FileSystem.CreateDirectory(nombreSubDir)
        For Each unaSerie As clsSerieDatos In misSeries
            If unaSerie.TipoSerie = Tipo_Serie.Temporal Then
                Dim serieTempo As clsSerieDatosTempo = unaSerie
                ' Each temporal series is written as a .txt file named from its name passed
                ' through QuitaCaracter with '-'. Non-temporal series get no file.
                nombre = funGene.funCadenas.QuitaCaracter(serieTempo.Nombre, "-"c)
                oFichero = New funGene.clsArchivo(nombreSubDirCompleto & nombre & ".txt", "", "", "")
                If Not serieTempo.ficheroEscribe(oFichero) Then
                    ' On the first failed write the new folder and everything in it is deleted,
                    ' and the previous folder, if there was one, gets its name back. The result is
                    ' False and the project file is not touched.
                    My.Computer.FileSystem.DeleteDirectory(nombreSubDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    If funGene.buscaDir(nombreSubDirPrevio, FileAttribute.Directory) <> "" Then My.Computer.FileSystem.RenameDirectory(nombreSubDirPrevio, nombreSubDir)
                    ChDir(dirPrincipal)
                    Return deboEscribir
                End If
                oFichero = Nothing
            End If
        Next
        deboEscribir = True
        If funGene.buscaDir(nombreSubDirPrevio, FileAttribute.Directory) <> "" Then My.Computer.FileSystem.DeleteDirectory(nombreSubDirPrevio, FileIO.DeleteDirectoryOption.DeleteAllContents)
        ChDir(dirPrincipal)
        Return deboEscribir
    End Function
    Public Overrides Function guardar() As Boolean
        ' With nothing changed in the project or its series, nothing is saved and False is
        ' returned.
        If Not compruebaCambios() Then Return False
        ' copiaThis is only a second reference to this same object, not a copy. guardaProyecto
        ' works on the live project.
        Dim copiaThis As clsProyectoTrasero = Me
        Return guardaProyecto(copiaThis)
    End Function
    ''' <summary>
    ''' Numbers the series 1 to Count in list order. The result is always True, and RemoveSerie
    ''' passes it on.
    ''' </summary>
    Public Function renumeraSeries() As Boolean
        Dim i As Int32 = 0
        For Each unaSerie As clsSerieDatos In misSeries
            i += 1
            unaSerie.IDE = i
        Next
        Return True
    End Function
    Public Function renumeraGraficos() As Boolean
        Dim i As Int32 = 0
        For Each unGrafico As clsGrafico In misGraficos
            i += 1
            unGrafico.Index = i
        Next
        Return True
    End Function
    ''' <summary>
    ''' confirCerrar receives the same change flag that guardar checks, together with the
    ''' unsaved-changes message, and decides whether closing may go ahead.
    ''' </summary>
    Public Overrides Function sePuedeCerrar() As Boolean
        Dim copiaThis As clsProyectoTrasero = Me
        Return confirCerrar(copiaThis, compruebaCambios(), APLI_GENE_AVISO80 & "." & vbCrLf & APLI_GENE_AVISO80_1)
    End Function
End Class
