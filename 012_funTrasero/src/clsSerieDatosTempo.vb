' Holds a series of Single values on a regular calendar grid: slot 1 starts at FechaInicio, each
' later slot lies Intervalo units of TratamientoTemporal further on, and Index converts between
' dates and slot numbers. The values live in the 1-based array valores, with slot 0 unused.
' Alongside it the class keeps the count of all slots, the count of non-null slots and running
' extremes, and the writing methods update these together. Data comes in through the indexer,
' insertarDatos and insertarDatosVector, or from text and XML files through ficheroLee and
' DeSerializaXML. It goes out through obtenerDatosVector, which can regroup it onto another grid,
' and through ficheroEscribe and SerializaXML; ValorNulo marks a missing slot and both file
' formats write it as NULO.
Imports System.Xml
Imports System.Windows.Forms
Imports funGene
Imports braraZo
Imports funGDI
Imports System.IO
Imports funSuiteCH
<Serializable()> _
Public Class clsSerieDatosTempo
    Inherits clsSerieDatos
    Implements ITratamientoTempo

#Region "Propiedades Privadas"
    ''' <summary>
    ''' Start of slot 1, from which Index derives every slot date. The property setter only accepts
    ''' dates from 1900 to 2100, while the text reader assigns this field directly after its own
    ''' range check.
    ''' </summary>
    Private _fechaInicio As Date
    Private _formatoFecha As String
    ''' <summary>
    ''' Grid unit and step: a slot covers nIntervalo units of nTratamiento. Changing either one
    ''' re-maps every existing slot to new dates without moving any value.
    ''' </summary>
    Private nTratamiento As Tratamiento_Temporal
    Private nIntervalo As Integer
    Private nTipoSerieTemporal As Tipo_Serie_Temporal
    Private sUnidades As String
    Private nTipoValor As Integer
    ''' <summary>
    ''' Slot storage, 1-based: element 0 is never used as data, so an empty series has Length 1. The
    ''' writers here keep numDatos equal to valores.Length - 1.
    ''' </summary>
    Private valores() As Single
    ''' <summary>
    ''' Marker for a missing slot. Counts, extremes, scaling and both file formats treat a slot
    ''' equal to it as empty. Changing the marker later does not rewrite slots that still hold the
    ''' old one.
    ''' </summary>
    Private nValNul As Single
    ''' <summary>
    ''' Running extremes of the non-null values. They start at Single.MaxValue and Single.MinValue
    ''' so that the first value replaces both. Single writes only widen them: overwriting or nulling
    ''' a slot leaves them as they were.
    ''' </summary>
    Private nValMin As Single, nValMax As Single
#End Region
#Region "Propiedades Publicas"
#Region "Implementaciones ITratamiemto"
    Public Property FechaFinal As Date Implements ITratamientoTempo.FechaFinal
        Get
            ' The end date is the end of the last slot, which spans Intervalo steps. An empty series
            ' reports the end of slot 1.
            Return redondeaFecha(Index(fMax(1, numDatos)), TratamientoTemporal, Intervalo, False)
        End Get
        Set(value As Date)
            ' No hago nada
        End Set
    End Property
    Public Property FechaInicio As Date Implements ITratamientoTempo.FechaInicio
        Get
            Return _fechaInicio
        End Get
        Set(ByVal Value As Date)
            ' A date outside 1900 to 2100 is dropped without error, so FechaInicio may still hold
            ' its previous value after the assignment.
            If InterCerrado(#1/1/1900#, Value, #1/1/2100#) Then
                _fechaInicio = Value
            End If
        End Set
    End Property
    Public Property FormatoFecha As String Implements ITratamientoTempo.FormatoFecha
        Get
            Return _formatoFecha
        End Get
        Set(ByVal value As String)
            Dim dFecha As Date
            ' A format is tested by formatting the current time with it and parsing the text back
            ' with CDate. If that throws, the Catch swallows it and _formatoFecha keeps its old
            ' value. The bare year format is accepted without the test.
            Try
                If value = "yyyy" Then
                Else
                    dFecha = CDate(Format(Now(), value))
                End If
                _formatoFecha = value
            Catch ex As Exception
            End Try
        End Set
    End Property
    Public Property Intervalo() As Integer Implements ITratamientoTempo.Intervalo
        Get
            Return nIntervalo
        End Get
        Set(ByVal value As Integer)
            ' Clamped to 1..30: 0 becomes 1 and 45 becomes 30, the same range the text reader
            ' accepts. The constructors, copiaClase and ficheroLeeTXT assign nIntervalo directly
            ' and so skip this clamp.
            nIntervalo = fMax(1, fMin(value, 30))
        End Set
    End Property
    Public Property TratamientoTemporal() As Tratamiento_Temporal Implements ITratamientoTempo.TratamientoTemporal
        Get
            Return nTratamiento
        End Get
        Set(ByVal Value As Tratamiento_Temporal)
            nTratamiento = Value
        End Set
    End Property
#End Region
    Public Function fechaUltimoDato() As Date Implements ITratamientoTempo.fechaUltimoDato
        Return funTrasero.fechaUltimoDato(Me)
    End Function
    Public Property TipoSerieTemporal() As Tipo_Serie_Temporal
        Get
            Return nTipoSerieTemporal
        End Get
        Set(ByVal value As Tipo_Serie_Temporal)
            ' Choosing a series type also resets units and value type to that type's defaults.
            ' Callers must therefore set Unidades and TipoValor after this property, as
            ' DeSerializaXML does, or those values are overwritten.
            nTipoSerieTemporal = value
            sUnidades = unidadesDefecto(nTipoSerieTemporal)
            nTipoValor = tipoValorDefecto(nTipoSerieTemporal)
        End Set
    End Property
    Public Property TipoValor() As Integer
        Get
            Return nTipoValor
        End Get
        Set(ByVal value As Integer)
            nTipoValor = value
        End Set
    End Property
    Public Property Unidades() As String
        Get
            Return sUnidades
        End Get
        Set(ByVal value As String)
            sUnidades = value
        End Set
    End Property
    Default Public Property valor(ByVal nNn As Integer) As Single
        Get
            ' A slot number outside 1..slot count, 0 included, returns the null value instead of
            ' throwing, so reads beyond the data look like missing values.
            If InterCerrado(1, nNn, valores.Length - 1) Then
                Return valores(nNn)
            Else
                Return nValNul
            End If
        End Get
        Set(value As Single)
            ' A write may hit an existing slot or the slot just past the end (nNn =
            ' valores.Length), which appends one slot; anything further out is ignored without
            ' error. Example: with 12 slots, writing slot 13 grows the series to 13, while writing
            ' slot 14 does nothing.
            If InterCerrado(1, nNn, valores.Length) Then
                If nNn = valores.Length Then
                    ReDim Preserve valores(nNn)
                    numDatos += 1
                ElseIf valores(nNn) <> nValNul Then
                    numDatosOK -= 1
                End If
                valores(nNn) = value
                If value <> nValNul Then
                    nValMax = fMax(value, nValMax)
                    nValMin = fMin(value, nValMin)
                    numDatosOK += 1
                End If
            End If
        End Set
    End Property
    Public Function valorPorFecha(ByVal esaFecha As Date) As Single
        ' A date before FechaInicio gives slot 0 or less, and a date after the end gives a slot
        ' past the data; the indexer answers both with the null value.
        Dim nNn As Integer = Index(esaFecha)
        Return Me(nNn)
    End Function
    ''' <summary>
    ''' With no non-null value written, the maximum reads Single.MinValue and the minimum reads
    ''' Single.MaxValue.
    ''' </summary>
    ReadOnly Property ValorMax As Single
        Get
            Return nValMax
        End Get
    End Property
    ReadOnly Property ValorMin As Single
        Get
            Return nValMin
        End Get
    End Property
    Public Property ValorNulo() As Single
        Get
            Return nValNul
        End Get
        Set(ByVal value As Single)
            nValNul = value
        End Set
    End Property
#End Region
#Region "Metodos Publicos"
#Region "Constructores"
    Public Sub New()
        ' The base receives the default name and the temporal kind, and iniciaClase then sets the
        ' fields of this level to their defaults.
        MyBase.New(APLI_TRASERO_NUEVASERIETEMP, Tipo_Serie.Temporal)
        iniciaClase()
    End Sub
    Public Sub New(ByVal _nombre As String, _
                   ByVal _fechaIni As Date, _
                   ByVal _fechaFin As Date, _
                   Optional ByVal _tratamiento As Tratamiento_Temporal = Tratamiento_Temporal.mensual, _
                   Optional ByVal _inter As Integer = 1)
        Me.New()
        Dim fechaIni As Date, fechaFin As Date
        ' The two dates may arrive in either order.
        fechaIni = fMin(_fechaIni, _fechaFin)
        fechaFin = fMax(_fechaIni, _fechaFin)
        Nombre = _nombre
        FechaInicio = fechaIni
        nTratamiento = _tratamiento
        nIntervalo = _inter
        FormatoFecha = funTrasero.formatoFecha(nTratamiento)
        ' Stretches the empty series to the end date: insertarDatos grows valores up to that
        ' date's slot and fills it with nulls, so numDatosOK stays 0. Example: monthly with step
        ' 1, from 1 January to 1 December 1950, gives 12 null slots.
        Call insertarDatos(fechaFin, ValorNulo)
    End Sub
    Public Sub New(ByVal _nombre As String, _
                   ByVal _fechaIni As Date, _
                   ByVal V() As Single, _
                   Optional ByVal _tratamiento As Tratamiento_Temporal = Tratamiento_Temporal.mensual, _
                   Optional ByVal _inter As Integer = 1)
        Me.New()
        Nombre = _nombre
        FechaInicio = _fechaIni
        nTratamiento = _tratamiento
        nIntervalo = _inter
        FormatoFecha = funTrasero.formatoFecha(nTratamiento)
        ' V is read 1-based and V(0) is ignored. Sizing valores to V's length first makes
        ' insertarDatosVector take its fast path, because it is called with FechaInicio itself. V
        ' is then copied slot for slot, and the counts and extremes are recomputed.
        Dim nDat2 As Integer = V.Length - 1, nDat As Integer = 0
        ReDim valores(nDat2)
        Call insertarDatosVector(FechaInicio, V)
    End Sub
    Public Sub New(ByVal _nombre As String, _
                   ByVal Temporal As ITratamientoTempo)
        ' Builds an all-null series with the other object's start, end, unit and step, through the
        ' date-range constructor.
        Me.New(_nombre, Temporal.FechaInicio, _
               Temporal.FechaFinal, _
               Temporal.TratamientoTemporal, _
               Temporal.Intervalo)
    End Sub
    Public Sub New(ByVal oArchivo As clsArchivo)
        Me.New()
        ' ficheroLee returns 2 on success. Any other result resets this object to defaults, which
        ' discards whatever the failed read had set.
        If ficheroLee(oArchivo) = 2 Then '== 2
        Else
            iniciaClase()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Clonado de propiedades y datos
    ''' </summary>
    ''' <param name="oClaseOri">Clase Origen de clonar</param>
    ''' <param name="bClonaDatos">Verdadero: clonamos tambien el vector de datos. Falso: No clonamos el vector de datos</param>
    ''' <remarks>Realizo un clonado parcial de las propiedades y vector de datos si es preciso</remarks>
    Public Overloads Sub copiaClase(ByVal oClaseOri As clsSerieDatosTempo, ByVal bClonaDatos As Boolean)
        ' The source's slot count is captured before the base copy runs. When bClonaDatos is
        ' False, valores and the extremes of this level stay as they were while the header fields
        ' change, so the old slots are read against the new grid.
        Dim numDatosGuard As Integer = oClaseOri.numDatos
        copiaClase(oClaseOri)
        ' Copied straight from the source's backing fields, so no range check, format test or
        ' default units are applied.
        _fechaInicio = oClaseOri._fechaInicio
        _formatoFecha = oClaseOri._formatoFecha
        nTratamiento = oClaseOri.nTratamiento
        nIntervalo = oClaseOri.nIntervalo
        nTipoSerieTemporal = oClaseOri.nTipoSerieTemporal
        sUnidades = oClaseOri.sUnidades
        nTipoValor = oClaseOri.nTipoValor

        nValNul = oClaseOri.nValNul
        If bClonaDatos Then
            nValMin = oClaseOri.nValMin : nValMax = oClaseOri.nValMax
            ' Data goes into a freshly sized array slot by slot, so the two series do not share
            ' storage afterwards.
            ReDim valores(numDatosGuard)
            For iR As Integer = 1 To numDatosGuard
                valores(iR) = oClaseOri.valores(iR)
            Next
            numDatos = oClaseOri.numDatos : numDatosOK = oClaseOri.numDatosOK
        End If
    End Sub
    ''' <summary>
    ''' Shadows the base method, so a call through a reference typed as the base runs only the base
    ''' reset. Here the series becomes an empty monthly series with step 1 starting 1 January 1950.
    ''' Setting TipoSerieTemporal through its property loads default units and value type, and the
    ''' next lines then override those with an empty string and 1.
    ''' </summary>
    Protected Shadows Sub iniciaClase()
        MyBase.iniciaClase()
        Nombre = APLI_TRASERO_NUEVASERIETEMP
        Descripcion = APLI_TRASERO_SERIETEMP
        TipoSerie = Tipo_Serie.Temporal
        _fechaInicio = New Date(1950, 1, 1)
        _formatoFecha = funTrasero.formatoFecha(Tratamiento_Temporal.mensual)
        nTratamiento = Tratamiento_Temporal.mensual
        nIntervalo = 1
        TipoSerieTemporal = Tipo_Serie_Temporal.Ninguna
        sUnidades = ""
        nTipoValor = 1
        ReDim valores(0)
        numDatos = 0
        numDatosOK = 0
        nValNul = VALOR_NULO
        ' The extremes return to their sentinels so that the next non-null write sets both.
        nValMin = Single.MaxValue : nValMax = Single.MinValue
    End Sub
    Public Overloads Shared Operator =(ByVal serie1 As clsSerieDatosTempo, ByVal serie2 As clsSerieDatosTempo) As Boolean
        Dim bIgual2 As Boolean = False
        ' If either operand is Nothing the result is False, even when both are Nothing, and <>
        ' then reports True.
        If serie1 Is Nothing Or serie2 Is Nothing Then
            bIgual2 = False
            Return bIgual2
        End If
        ' This level adds series type, value type, units and both extremes to the base comparison.
        ' FechaInicio, the grid and the slot values are not compared here.
        bIgual2 = CType(serie1, clsSerieDatos) = CType(serie2, clsSerieDatos) And serie1.TipoSerieTemporal = serie2.TipoSerieTemporal
        bIgual2 = bIgual2 And serie1.TipoValor = serie2.TipoValor And serie1.Unidades = serie2.Unidades
        bIgual2 = bIgual2 And serie1.ValorMin = serie2.ValorMin And serie1.ValorMax = serie2.ValorMax
        Return bIgual2
    End Operator
    Public Overloads Shared Operator <>(ByVal serie1 As clsSerieDatosTempo, ByVal serie2 As clsSerieDatosTempo) As Boolean
        Return Not (serie1 = serie2)
    End Operator
    ''' <summary>
    ''' Copiado de una serie temporal a otra, pero con filtros de lapso
    ''' </summary>
    ''' <param name="otraSerie">Serie de la que se va a copiar</param>
    ''' <param name="fec_Ini">Fecha de inicio en el periodo a copiar</param>
    ''' <param name="fec_Fin">Fecha de fin de periodo</param>
    ''' <param name="nCoef">Multiplico por este factor los datos de otraSerie</param>
    ''' <returns>Verdadero: Todo el lapso disponible. Falso; Parte del lapso fue usado</returns>
    Public Function copiaRestringida(ByVal otraSerie As clsSerieDatosTempo, _
                                     ByVal fec_Ini As Date, ByVal fec_Fin As Date, Optional ByVal nCoef As Single = 1) As Boolean
        Dim bCopOK As Boolean = False
        ' The data is cleared before any check, so a window that misses the source leaves this
        ' series empty and returns False.
        ReDim valores(0)
        numDatos = 0 : numDatosOK = 0
        nValMax = Single.MinValue : nValMin = Single.MaxValue
        If fec_Ini > otraSerie.FechaFinal Or fec_Fin < otraSerie.FechaInicio Then Exit Function
        Dim nI As Integer, iInd As Integer
        ' The window bounds become source slot numbers, which are then clamped to 1..source slot
        ' count. Example: a monthly source from January 1950 with 24 slots and a window from July
        ' 1950 to December 1952 give slots 7 and 36. These clamp to 7 and 24, so 18 values are
        ' copied, and the result is False because the end was clamped.
        Dim n1ini As Integer = otraSerie.Index(fec_Ini)
        Dim n1fin As Integer = otraSerie.Index(fec_Fin)
        ' The start becomes the window start when its slot is at or after the source start, and
        ' otherwise the source start. The unit and step of this series are left as they are.
        If n1ini > 0 Then FechaInicio = fec_Ini Else FechaInicio = otraSerie.FechaInicio
        Dim n2Ini As Integer = fMax(1, fMin(n1ini, otraSerie.numDatos))
        Dim n2Fin As Integer = fMax(1, fMin(n1fin, otraSerie.numDatos))
        iInd = 0
        ' Writes go through the indexer from slot 1 upward. Each one lands on the slot just past
        ' the end, so the emptied array grows one slot at a time and the counts and extremes
        ' follow. Nulls are tested against this series' null value and stay null instead of being
        ' scaled.
        For nI = n2Ini To n2Fin
            iInd = iInd + 1
            If otraSerie(nI) <> ValorNulo Then
                Me(iInd) = otraSerie(nI) * nCoef
            Else
                Me(iInd) = ValorNulo
            End If
        Next
        ' True only when neither bound had to be clamped, that is when the whole window lay inside
        ' the source.
        bCopOK = (n1ini = n2Ini And n1fin = n2Fin)
        Return bCopOK
    End Function
    ''' <summary>
    ''' Deserializa tanto la cabecera como los datos. Puede que sean diferentes las longitudes del Vector y de la serie
    ''' </summary>
    ''' <param name="nVersion">Versión de serialización o deserialización</param>
    ''' <param name="cabecera">Nombre del Nodo padre que contiene los nodos internos de este elemento</param>
    ''' <param name="doc">Objeto XmlDocument desde el que se deserializa el objeto</param>
    ''' <returns>Verdadero o Falso si no se ha podido deserializar la clase correctamente</returns>
    Public Overrides Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean
        ' Reading starts from defaults, so any node missing from the document leaves its field at
        ' the default.
        iniciaClase()
        Dim xlNodos As XmlNodeList = Nothing
        ' The element is looked for first under the given path and then at the document root,
        ' where ficheroEscribeXML places it. If neither is found, nothing is read and the method
        ' returns False.
        xlNodos = doc.SelectNodes(cabecera & "SerieTempo")
        If xlNodos IsNot Nothing AndAlso xlNodos.Count > 0 Then
            cabecera &= "SerieTempo/"
        Else
            xlNodos = doc.SelectNodes("/SerieTempo")
            If xlNodos.Count > 0 Then
                cabecera = "/SerieTempo/"
            Else
                Return False
            End If
        End If
        ' The base reads its own part from under the same SerieTempo path. The kind, description
        ' and filter are then forced back to the temporal values.
        MyBase.DeSerializaXML(nVersion, cabecera, doc)
        Filtro = APLI_TRASERO_FILTROARCHI_XML
        Descripcion = APLI_TRASERO_SERIETEMP
        TipoSerie = Tipo_Serie.Temporal
        Dim nodo1 As XmlNode
        Dim valVector() As String, nI As Integer
        Dim sValores As String, nJ As Integer, numDatosVector As Integer
        nodo1 = doc.SelectSingleNode(cabecera & "Temporal/fechaInicio")
        ' Dates are stored as day/month/year, the form SerializaXML writes. Each value passes
        ' through its property, so out-of-range start dates, untestable formats and intervals
        ' outside 1..30 are filtered here as well.
        If Not nodo1 Is Nothing Then FechaInicio = funGene.funFechas.LeeFechaDiaMesAnyo(nodo1.InnerXml)
        nodo1 = doc.SelectSingleNode(cabecera & "Temporal/formatoFecha")
        If Not nodo1 Is Nothing Then FormatoFecha = nodo1.InnerXml
        nodo1 = doc.SelectSingleNode(cabecera & "Temporal/tipoTratamiento")
        If Not nodo1 Is Nothing Then TratamientoTemporal = CInt(nodo1.InnerXml)
        nodo1 = doc.SelectSingleNode(cabecera & "Temporal/intervalo")
        If Not nodo1 Is Nothing Then Intervalo = CInt(nodo1.InnerXml)
        ' tipoSerie is read before unidades and tipoValor because setting the series type
        ' overwrites both with defaults.
        nodo1 = doc.SelectSingleNode(cabecera & "tipoSerie")
        If Not nodo1 Is Nothing Then TipoSerieTemporal = CInt(nodo1.InnerXml)
        nodo1 = doc.SelectSingleNode(cabecera & "unidades")
        If Not nodo1 Is Nothing Then Unidades = nodo1.InnerText
        nodo1 = doc.SelectSingleNode(cabecera & "tipoValor")
        If Not nodo1 Is Nothing Then TipoValor = CInt(nodo1.InnerXml)
        cabecera &= "Datos/"
        ' The null value is read before the data because NULO tokens are converted to it.
        nodo1 = doc.SelectSingleNode(cabecera & "valorNulo")
        If Not nodo1 Is Nothing Then ValorNulo = CSng(nodo1.InnerXml.ToNumber)
        nodo1 = doc.SelectSingleNode(cabecera & "numDatos")
        If Not nodo1 Is Nothing Then
            If nodo1.InnerXml <> String.Empty Then
                ' numDatos only decides whether data is read. The actual slot count is the number
                ' of tokens found, and numero gives how many Lista_n nodes to look for.
                Dim nDimVector As Integer = CInt(nodo1.InnerXml), nHasta As Integer
                Dim svectCreado() As Single
                ReDim svectCreado(0)
                If nDimVector > 0 Then
                    cabecera &= "VectorDatos/"
                    nodo1 = doc.SelectSingleNode(cabecera & "numero")
                    numDatosVector = If(nodo1 Is Nothing, 0, CInt(nodo1.InnerXml.ToNumber))
                    If numDatosVector > 0 Then
                        nHasta = 0
                        For nI = 1 To numDatosVector
                            nodo1 = doc.SelectSingleNode(cabecera & "Lista_" & nI.ToString)
                            If Not nodo1 Is Nothing Then
                                sValores = nodo1.InnerXml
                                sValores = sValores.Trim
                                ' Tokens are split on single spaces after trimming the leading
                                ' space that SerializaXML puts before each value.
                                valVector = sValores.Split(CChar(" "))
                                ' The buffer grows to the tokens seen so far and keeps element 0
                                ' unused. Example: a first list of 500 tokens sizes it to 0..500
                                ' and a second of 3 grows it to 0..503, so insertarDatosVector
                                ' gets exactly the tokens read.
                                If nHasta + valVector.Length > UBound(svectCreado) Then ReDim Preserve svectCreado(nHasta + valVector.Length)
                                For nJ = 0 To valVector.GetUpperBound(0)
                                    nHasta = nHasta + 1
                                    sValores = valVector(nJ)
                                    If sValores = "NULO" Then
                                        svectCreado(nHasta) = ValorNulo
                                    Else
                                        svectCreado(nHasta) = CSng(sValores.ToNumber)
                                    End If
                                Next
                            End If
                        Next
                        ' Replaces all slots and recomputes the counts and extremes. A missing
                        ' Lista node is skipped, so the tokens after it move up.
                        insertarDatosVector(svectCreado)
                    End If
                End If
            End If
        End If
        ' True once the SerieTempo element was found, whether or not any data followed.
        Return True
    End Function
    Public Sub multiplicarCoeficiente(ByVal nCoef As Single)
        ' A coefficient equal to the null value is ignored.
        If nCoef = ValorNulo Then Exit Sub
        Dim nI As Integer
        ' A zero or positive coefficient scales the extremes in place, while a negative one swaps
        ' their roles. Example: min 2 and max 5 multiplied by -1 give max -2 and min -5.
        If nCoef >= 0 Then
            nValMax = nValMax * nCoef
            nValMin = nValMin * nCoef
        Else
            Dim nAux As Single
            nAux = nValMax
            nValMax = nValMin * nCoef
            nValMin = nAux * nCoef
        End If
        ' Null slots are left untouched so they keep marking missing data.
        For nI = 1 To numDatos
            If valores(nI) <> ValorNulo Then valores(nI) = valores(nI) * nCoef
        Next
    End Sub
    Public Overrides Function ficheroEscribe(ByVal eseArchivo As clsArchivo) As Boolean
        Dim bEscrito As Boolean = False
        Dim sExt As String = eseArchivo.ExtensionArchivo.ToLower
        ' The extension s_xml, in any letter case, selects XML; any other extension writes the
        ' text format.
        If sExt = "s_xml" Then
            Filtro = APLI_TRASERO_FILTROARCHI_XML
            bEscrito = ficheroEscribeXML(eseArchivo)
        Else
            Filtro = APLI_TRASERO_FILTROARCHI
            bEscrito = ficheroEscribeTXT(eseArchivo)
        End If
        ' On success the file descriptor takes this series' identity, a copy of it is stored in
        ' Archivo, and the unsaved-changes flag is cleared. On failure only a warning is shown and
        ' HayCambios stays as it was.
        If bEscrito Then
            eseArchivo.Nombre = Nombre
            eseArchivo.Descripcion = Descripcion
            eseArchivo.Filtro = Filtro
            eseArchivo.Fecha = Now
            Archivo = eseArchivo.clonaClase()
            HayCambios = False
        Else
            MessageBox.Show(APLI_GENE_AVISO32 & " " & eseArchivo.NombreArchivo & ".", _
                            APLI_GENE_AVISO33, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Return bEscrito
    End Function
    Private Function ficheroEscribeTXT(ByVal eseArchivo As clsArchivo) As Boolean
        Dim cursorAnter As Cursor = Cursor.Current, sLinea As String, fsSal As System.IO.StreamWriter = Nothing
        Dim nI As Integer
        ficheroEscribeTXT = False
        Cursor.Current = Cursors.WaitCursor
        ' Old-style error handling: any exception jumps to ErrorTXT with the result still False,
        ' where the writer is closed and the cursor restored.
        On Error GoTo ErrorTXT

        ' A full path longer than 259 characters is refused with an error box before any file is
        ' touched.
        If eseArchivo.NombreCompleto.Length > 259 Then
            MessageBox.Show(ToUpperFirst(APLI_GENE_ITEM_ERROR) & ". " & eseArchivo.NombreCompleto & " " & APLI_GENE_AVISO15.ToLower, _
                               APLI_GENE_AVISO33, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then Kill(eseArchivo.NombreCompleto)
            fsSal = New StreamWriter(eseArchivo.NombreCompleto, False, System.Text.Encoding.Default)
            ' Layout that ficheroLeeTXT reads back: the name on its own line, then one value per
            ' line, padded or cut to 20 characters and followed by a quoted label. The reader
            ' takes the first 20 characters of each line and finds the optional location lines by
            ' their labels, so this order and width must be kept.
            fsSal.WriteLine(Nombre)
            sLinea = Left(X_UTM & Space(20), 20) & "' X UTM"
            fsSal.WriteLine(sLinea)
            sLinea = Left(Y_UTM & Space(20), 20) & "' Y UTM"
            fsSal.WriteLine(sLinea)
            sLinea = Left(Cota & Space(20), 20) & "' Cota"
            fsSal.WriteLine(sLinea)
            sLinea = Left(Latitud & Space(20), 20) & "' Latitud"
            fsSal.WriteLine(sLinea)
            ' The type line carries the numeric type code, with ToString, the type's enum text, as
            ' its label.
            sLinea = Left(CInt(TipoSerieTemporal) & Space(20), 20) & "' " & ToString()
            fsSal.WriteLine(sLinea)
            sLinea = Left(Unidades & Space(20), 20) & "' Unidades"
            fsSal.WriteLine(sLinea)
            sLinea = Left(TipoValor & Space(20), 20) & "' " & APLI_TRASERO_TIPODATO
            fsSal.WriteLine(sLinea)
            sLinea = Left(CInt(TratamientoTemporal) & Space(20), 20) & "' " & APLI_TRASERO_TIPOTRATA
            fsSal.WriteLine(sLinea)
            sLinea = Left(Intervalo & Space(20), 20) & "' " & APLI_TRASERO_AGRUPA
            fsSal.WriteLine(sLinea)
            sLinea = Left(Format(FechaInicio, "dd/MM/yyyy") & Space(20), 20) & "' " & APLI_TRASERO_FECHAINI
            fsSal.WriteLine(sLinea)
            ' The reader uses the total count to size its buffer; it reads the good-value count
            ' and discards it.
            sLinea = Left(NumeroDatos & Space(20), 20) & "' " & APLI_TRASERO_NUMDATOS
            fsSal.WriteLine(sLinea)
            sLinea = Left(NumeroDatosBuenos & Space(20), 20) & "' " & APLI_TRASERO_NUMDATOSOK
            fsSal.WriteLine(sLinea)
            ' One value per line from slot 1: NULO for the null value, otherwise the value rounded
            ' to three decimals and passed through CambiaComita2.
            For nI = 1 To valores.Length - 1
                If valores(nI) = nValNul Then
                    sLinea = "NULO"
                Else
                    sLinea = CambiaComita2(CStr(Math.Round(valores(nI), 3)))
                End If
                fsSal.WriteLine(sLinea)
            Next
            ' The reader matches the opening tag in any case but the closing tag only as exactly
            ' </observa>. FIN ends the data.
            If Observaciones.Trim <> "" Then
                fsSal.WriteLine("<observa>")
                fsSal.WriteLine(Observaciones)
                fsSal.WriteLine("</observa>")
            End If
            fsSal.WriteLine("FIN")
            fsSal.Close() : fsSal.Dispose()
            ficheroEscribeTXT = True
        End If
ErrorTXT:
        If Not ficheroEscribeTXT Then cierraSinError(fsSal)
        Cursor.Current = cursorAnter
    End Function
    Private Function ficheroEscribeXML(ByVal eseArchivo As clsArchivo) As Boolean
        Dim xml_escr As XmlTextWriter = Nothing
        Dim cursorAnter As Cursor = Cursor.Current, sNom As String
        ficheroEscribeXML = False
        Cursor.Current = Cursors.WaitCursor
        On Error GoTo error_XMLescribe
        ' Any existing file is deleted. A name starting with a digit then gets a leading
        ' underscore, and any file at that path is deleted too. The path is then rebuilt from the
        ' name as returned by QuitaCaracterParaXML, and eseArchivo keeps that final path.
        If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then Kill(eseArchivo.NombreCompleto)

        If IsNumeric(eseArchivo.NombreArchivo.Substring(0, 1)) Then
            eseArchivo.NombreCompleto = eseArchivo.PathBarra & "_" & eseArchivo.NombreArchivo & "." & eseArchivo.ExtensionArchivo
            If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then Kill(eseArchivo.NombreCompleto)
        End If
        sNom = QuitaCaracterParaXML(eseArchivo.NombreArchivo, " "c)

        eseArchivo.NombreCompleto = eseArchivo.PathBarra & sNom & "." & eseArchivo.ExtensionArchivo
        xml_escr = New XmlTextWriter(eseArchivo.NombreCompleto, Nothing)
        sNom = sNom.Replace(" ", "_")
        With xml_escr
            .Formatting = Formatting.Indented
            .Indentation = 4
            .WriteStartDocument()
            ' If SerializaXML reports failure, the jump skips WriteEndDocument and the success
            ' flag, and the handler at the label closes the writer.
            If Not SerializaXML(xml_escr) Then GoTo error_XMLescribe
            .WriteEndDocument()
            .Flush()
            .Close()
        End With
        ficheroEscribeXML = True
error_XMLescribe:
        If Not ficheroEscribeXML Then cierraSinError(xml_escr)
        xml_escr = Nothing
        Cursor.Current = cursorAnter
    End Function
    Public Overrides Function ficheroLee(ByVal eseArchivo As clsArchivo) As Byte
        Dim sExt As String
        Dim nResul As Byte
        Dim nResul1 As Byte = 1
        ' Reading only happens when fExisteArchi returns 2. Otherwise its result goes straight
        ' back to the caller; when reading does happen, the read's own 1 or 2 replaces it.
        nResul = fExisteArchi(eseArchivo, "")
        nResul1 = nResul
        If nResul = 2 Then
            sExt = eseArchivo.ExtensionArchivo.ToLower
            If sExt = "s_xml" Then
                Filtro = APLI_TRASERO_FILTROARCHI_XML
                nResul1 = ficheroLeeXML(eseArchivo)
            Else
                Filtro = APLI_TRASERO_FILTROARCHI
                nResul1 = ficheroLeeTXT(eseArchivo)
            End If
        End If
        ' On 2 the descriptor takes this series' name, description, filter and Fecha, and a copy
        ' of it becomes Archivo with no pending changes.
        If nResul1 <> 2 Then
            MsgBox(APLI_GENE_AVISO31 & " " & eseArchivo.NombreArchivo & ".", vbExclamation, APLI_GENE_AVISO34)
        Else
            eseArchivo.Nombre = Nombre
            eseArchivo.Descripcion = Descripcion
            eseArchivo.Filtro = Filtro
            eseArchivo.Fecha = Fecha
            Archivo = eseArchivo.clonaClase()
            HayCambios = False
        End If
        Return nResul1
    End Function
    Private Function ficheroLeeTXT(ByVal eseArchivo As clsArchivo) As Byte
        Dim fsEnt As System.IO.StreamReader = Nothing
        Dim sNomSerie As String, sLinea As String, numero As Integer
        Dim tipoSerieTempo As Tipo_Serie_Temporal, nTipoValorLeido As Integer, unidHora As String = ""
        Dim nTratatemp As Tratamiento_Temporal, nIntervaloLeido As Integer, dFechaIni As Date
        Dim nDat As Single, svect() As Single
        Dim cursorAnter As Cursor = Cursor.Current
        ' Result 1 means failure and stays that way unless the whole header parses. Any exception,
        ' and the explicit jump for a bad start date, lands at ErrorLeeTXT.
        ficheroLeeTXT = 1
        Cursor.Current = Cursors.WaitCursor
        On Error GoTo ErrorLeeTXT

        ' Read as code page 1252, with byte order mark detection turned off.
        fsEnt = New StreamReader(eseArchivo.NombreCompleto, System.Text.Encoding.GetEncoding(1252), False)
        sNomSerie = fsEnt.ReadLine()
        ' A blank first line ends the read with result 1.
        If sNomSerie.Trim.Length > 0 Then ' Hay nombre de serie
            sLinea = fsEnt.ReadLine
            ' The four location lines are optional. Each one is recognised by its label and
            ' consumes a line only when present, so sLinea holds the next unread line afterwards.
            If InStr(sLinea, "X UTM") > 0 Then
                numero = CInt(sLinea.Substring(0, 20).ToNumber)
                X_UTM = numero
                sLinea = fsEnt.ReadLine
            End If
            If InStr(sLinea, "Y UTM") > 0 Then
                numero = CInt(sLinea.Substring(0, 20).ToNumber)
                Y_UTM = numero
                sLinea = fsEnt.ReadLine
            End If
            If InStr(sLinea, "Cota") > 0 Then
                Cota = CSng(sLinea.Substring(0, 20).ToNumber)
                sLinea = fsEnt.ReadLine
            End If
            If InStr(sLinea, "Latitud") > 0 Then
                Latitud = CSng(sLinea.Substring(0, 20).ToNumber)
                sLinea = fsEnt.ReadLine
            End If
            ' The first 20 characters give the type code, which tipo2tipo_serie maps; a code that
            ' maps to Ninguna rejects the file.
            numero = CInt(Val(sLinea.Substring(0, 20)))
            tipoSerieTempo = tipo2tipo_serie(numero)
            If tipoSerieTempo <> Tipo_Serie_Temporal.Ninguna Then
                sLinea = fsEnt.ReadLine
                ' The units line is optional. Without its label the type's default units apply,
                ' and the same line is read again as the value-type line.
                If InStr(sLinea, "Unidades") > 0 Then
                    unidHora = sLinea.Substring(0, 20).Trim
                    sLinea = fsEnt.ReadLine
                Else
                    unidHora = unidadesDefecto(tipoSerieTempo)
                End If
                numero = CInt(Val(sLinea.Substring(0, 20)))
                ' Each following field must fall in its closed range: value type 1..2, treatment
                ' 1..3, interval 1..30, start date 1900..2100. A value outside its range drops out
                ' through the nested Ifs with result 1.
                If InterCerrado(1, numero, 2) Then
                    nTipoValorLeido = numero
                    sLinea = fsEnt.ReadLine
                    numero = CInt(Val(sLinea.Substring(0, 20)))
                    If InterCerrado(1, numero, 3) Then
                        nTratatemp = CType(numero, Tratamiento_Temporal)
                        sLinea = fsEnt.ReadLine
                        numero = CInt(Val(sLinea.Substring(0, 20)))
                        If InterCerrado(1, numero, 30) Then
                            nIntervaloLeido = numero 'Los pulmones no dan para más
                            sLinea = fsEnt.ReadLine
                            dFechaIni = CDate(sLinea.Substring(0, 20))
                            If Not InterCerrado(#1/1/1900#, dFechaIni, #1/1/2100#) Then GoTo ErrorLeeTXT
                            sLinea = fsEnt.ReadLine : numero = CInt(Val(sLinea.Substring(0, 20)))
                            ' The declared count sizes the buffer, capped at 40000. The next line,
                            ' the good-value count, is read and then replaced by 0, and from here
                            ' numero counts the values read.
                            ReDim svect(fMin(numero, 40000))
                            sLinea = fsEnt.ReadLine : numero = CInt(Val(sLinea.Substring(0, 20)))
                            numero = 0
                            ' Each remaining line is a value until FIN or END, an <observa> block,
                            ' or the 40000th value. NULO maps to the current null value, and the
                            ' buffer grows by one slot when the file holds more values than
                            ' declared.
                            Do While Not fsEnt.EndOfStream
                                sLinea = fsEnt.ReadLine
                                Select Case sLinea.Trim.ToUpper
                                    Case "FIN", "END"
                                        Exit Do 'Sale del While
                                    Case "<OBSERVA>"
                                        sLinea = ""
                                        ' Observation lines are joined with line breaks, skipping
                                        ' blank lines after the first, until a line exactly equal
                                        ' to </observa>, which jumps past the loop. If the file
                                        ' ends first, no observations are stored and the values
                                        ' already read are still kept.
                                        Do While Not fsEnt.EndOfStream
                                            Dim sLinea2 As String
                                            sLinea2 = fsEnt.ReadLine
                                            If sLinea2 = "</observa>" Then
                                                Observaciones = sLinea
                                                GoTo salir2
                                            ElseIf sLinea = "" Then
                                                sLinea = sLinea2
                                            ElseIf sLinea2.Trim <> "" Then
                                                sLinea = sLinea & vbNewLine & sLinea2
                                            End If
                                        Loop
                                        Exit Do
                                    Case Else
                                        If numero >= 40000 Then Exit Do
                                        numero = numero + 1
                                        If numero > UBound(svect) Then ReDim Preserve svect(numero)
                                        If sLinea.Trim.ToUpper = "NULO" Then
                                            nDat = nValNul
                                        Else
                                            nDat = CSng(sLinea.Trim.ToUpper.ToNumber)
                                        End If
                                        svect(numero) = nDat
                                End Select
                            Loop
salir2:
                            fsEnt.Close() : fsEnt = Nothing
                            ' The buffer is cut to the values actually read, so a declared count
                            ' larger than the data leaves no trailing slots.
                            If numero < UBound(svect) Then ReDim Preserve svect(numero)
                            ' The data goes in first and the header fields are then set directly,
                            ' bypassing the setters. The vector-only overload does not use the
                            ' start date or grid, so this order does not affect the slots.
                            Call insertarDatosVector(svect)
                            Nombre = sNomSerie
                            Fecha = dameLaFecha(eseArchivo.NombreCompleto)
                            _fechaInicio = dFechaIni : nTratamiento = nTratatemp
                            FormatoFecha = funTrasero.formatoFecha(nTratamiento)
                            nIntervalo = nIntervaloLeido : nTipoSerieTemporal = tipoSerieTempo
                            sUnidades = unidHora : nTipoValor = nTipoValorLeido
                            ficheroLeeTXT = 2
                        End If
                    End If
                End If
            End If
        End If
ErrorLeeTXT:
        cierraSinError(fsEnt)
        Cursor.Current = cursorAnter
    End Function
    Private Function ficheroLeeXML(ByVal eseArchivo As clsArchivo) As Byte
        Dim doc As New XmlDocument
        Dim cursorAnter As Cursor = Cursor.Current, sNomArchi As String
        Dim xml_lee As XmlTextReader = Nothing
        ficheroLeeXML = 1
        Cursor.Current = Cursors.WaitCursor
        Try
            xml_lee = New XmlTextReader(eseArchivo.NombreCompleto)
            ' With XmlResolver set to Nothing, the reader resolves no external entities or DTDs
            ' while loading.
            xml_lee.XmlResolver = Nothing
            doc.Load(CType(xml_lee, XmlReader))
            xml_lee.Close()
        Catch exp As Exception
            If xml_lee IsNot Nothing Then xml_lee.Close()
            GoTo error_XMLleer
        End Try
        Try
            ' The root path tried first is the file name with spaces turned into underscores, and
            ' DeSerializaXML falls back to a root SerieTempo element. Any exception or a False
            ' result there leaves the result at 1.
            sNomArchi = eseArchivo.NombreArchivo.Replace(" ", "_")
            sNomArchi = "/" & sNomArchi & "/"
            If Not DeSerializaXML(0, sNomArchi, doc) Then GoTo error_XMLleer
        Catch exp As Exception
            GoTo error_XMLleer
        End Try
        ficheroLeeXML = 2
error_XMLleer:
        xml_lee = Nothing
        Cursor.Current = cursorAnter
    End Function
    Public Overloads Overrides Function guardar() As Boolean

    End Function
    Public Function Index(ByVal esaFecha As Date) As Integer
        Dim nnn As Integer
        ' Slot number of a date: whole units from the start plus one interval, integer-divided by
        ' the interval. Monthly, interval 3, start January 1950: July 1950 gives (6 + 3) \ 3 = 3.
        ' The start date gives 1, and earlier dates give 0 or less. A hydrological year starts on 1
        ' October: three months on, its boundaries fall on the 1 January that DateDiff counts.
        Dim nMeses As Integer = If(nTratamiento = Tratamiento_Temporal.año_hidro, 3, 0)
        nnn = CInt(DateDiff(intervaloFecha(nTratamiento), DateAdd(DateInterval.Month, nMeses, _fechaInicio), DateAdd(DateInterval.Month, nMeses, esaFecha))) + nIntervalo
        nnn = nnn \ nIntervalo
        Return nnn
    End Function
    Public Function Index(ByVal nnn As Integer) As Date
        ' Inverse of Index(Date): the start date of slot nnn is FechaInicio plus (nnn - 1) steps.
        ' Monthly with step 3 from January 1950: slot 3 gives July 1950 and slot 0 gives October
        ' 1949. Whole units are added to the start date itself, so no hydrological shift is
        ' applied.
        Index = DateAdd(intervaloFecha(nTratamiento), (nnn - 1) * nIntervalo, _fechaInicio)
    End Function
    ''' <summary>
    ''' Inicializa a uno valor con un determinado dimensión de datos
    ''' </summary>
    ''' <param name="nDim">Dimensión del tamaño a inicializar</param>
    ''' <param name="nValor">Valor a inicializar los datos</param>
    ''' <returns>Indica si se ha conseguido o no la inicializar la serie</returns>
    Public Function iniSerie(ByVal nDim As Integer, ByVal nValor As Single) As Boolean
        Try
            nValMax = Single.MinValue : nValMin = Single.MaxValue
            numDatos = 0 : numDatosOK = 0
            ' nDim is clamped to 0..1000000 slots. Any exception returns False with the counts
            ' already zeroed.
            nDim = fMax(0, fMin(nDim, 1000000))
            ReDim valores(nDim)
            ' A new array already holds zeros, so the fill is skipped for 0.
            If nValor <> 0 Then
                For nI As Integer = 1 To nDim
                    valores(nI) = nValor
                Next
            End If
            numDatos = nDim
            ' If the fill value is the null value, the series holds nDim null slots, numDatosOK
            ' stays 0 and the extremes keep their sentinels.
            If nValor <> nValNul Then
                nValMax = nValor : nValMin = nValor
                numDatosOK = nDim
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Overrides Function ToString() As String
        ' The text writer uses this enum text as the label of the type line.
        Return EnumToString(TipoSerieTemporal)
    End Function
    Public Function insertarDatos(ByVal F As Date, ByVal valor As Single) As Boolean
        Dim nI As Integer, nInd As Integer, bConv As Boolean = False
        ' Dates before FechaInicio give slot 0 or less and are refused with False. A slot past the
        ' end grows valores to reach it and fills the gap with nulls. Example: with 12 slots and a
        ' date in slot 15, slots 13 and 14 become null and slot 15 takes the value.
        nInd = Index(F)
        If nInd >= 1 Then
            numDatos = valores.Length - 1
            If nInd > numDatos Then
                ReDim Preserve valores(nInd)
                For nI = numDatos + 1 To nInd - 1
                    valores(nI) = ValorNulo
                Next
            ElseIf valores(nInd) <> ValorNulo Then
                numDatosOK = numDatosOK - 1
            End If
            valores(nInd) = valor
            numDatos = valores.Length - 1
            If valor <> ValorNulo Then
                nValMax = fMax(valor, nValMax)
                nValMin = fMin(valor, nValMin)
                numDatosOK = numDatosOK + 1
            End If
            bConv = True
        End If
        Return bConv
    End Function
    Public Function insertarDatosVector(ByVal V() As Single) As Boolean
        ' Replaces all slots with V, read 1-based with V(0) ignored, and recomputes the counts and
        ' extremes from scratch. A V of length 1 leaves an empty series.
        Dim nNumDat As Integer = V.Length - 1, nI As Integer, nNumDatOK As Integer
        ReDim valores(nNumDat)
        nValMax = Single.MinValue : nValMin = Single.MaxValue
        For nI = 1 To nNumDat
            valores(nI) = V(nI)
            If valores(nI) <> ValorNulo Then
                nValMax = fMax(valores(nI), nValMax)
                nValMin = fMin(valores(nI), nValMin)
                nNumDatOK = nNumDatOK + 1
            End If
        Next
        numDatos = nNumDat : numDatosOK = nNumDatOK
        Return True
    End Function
    Public Function insertarDatosVector(ByVal F As Date, ByVal V() As Single) As Boolean
        Dim nNumDat As Integer = V.Length - 1, nI As Integer, nInd As Integer = 0
        Dim dFecha As Date : insertarDatosVector = False
        ' When V starts at FechaInicio and has as many slots as the series, it replaces the data
        ' outright through the vector-only overload.
        If F = FechaInicio And V.Length = valores.Length Then Return insertarDatosVector(V)
        '''' Ampliando la dimensión de 'valores'
        If F < FechaInicio Then
            Dim nV() As Single, nI2 As Integer
            ReDim nV(numDatos)
            For nI2 = 1 To numDatos : nV(nI2) = valores(nI2) : Next nI2
            ReDim valores(numDatos) 'Borro todos los datos
            For nI2 = 1 To numDatos : valores(nI2) = ValorNulo : Next nI2
            numDatosOK = 0
            dFecha = FechaInicio : FechaInicio = F
            insertarDatosVector = insertarDatosVector(dFecha, nV)
            If insertarDatosVector Then insertarDatosVector = insertarDatosVector(F, V)
        Else
            ' Each non-null V(nI) is written at F plus (nI - 1) steps through insertarDatos, which
            ' grows the series as needed. Null entries are skipped, so the slots under them keep
            ' their values. The result is that of the last write tried, and stays False when none
            ' was tried.
            For nI = 1 To nNumDat
                If V(nI) <> ValorNulo Then
                    dFecha = DateAdd(intervaloFecha(TratamientoTemporal), (nI - 1) * nIntervalo, F)
                    insertarDatosVector = insertarDatos(dFecha, V(nI))
                    If Not insertarDatosVector Then Exit For
                End If
            Next
        End If
    End Function
    Public Overrides Function limpiarDatos() As Boolean
        ' Empties the data and resets the counts and extremes; name, start date and grid stay as
        ' they were.
        ReDim valores(0)
        numDatos = 0 : numDatosOK = 0
        nValMin = Single.MaxValue : nValMax = Single.MinValue
        Return True
    End Function
    Public Function mediaAritmetica() As Single
        Return MEDIA(valores)
    End Function
    Public Function obtenerNumeroDatosBuenos(Optional ByVal _fechaIni As Date = #1/1/1000#, _
                                             Optional ByVal _fechaFin As Date = #1/1/1000#) As Integer
        ' A bound left at 1 January 1000 is replaced by the series start or end.
        Return obtenerNumeroDatos(_fechaIni, _fechaFin, True)
    End Function
    Public Function obtenerNumeroDatosMalos(Optional ByVal _fechaIni As Date = #1/1/1000#, _
                                            Optional ByVal _fechaFin As Date = #1/1/1000#) As Integer
        Return obtenerNumeroDatos(_fechaIni, _fechaFin, False)
    End Function
    Private Function obtenerNumeroDatos(ByVal _fechaIni As Date, _
                                        ByVal _fechaFin As Date, _
                                        ByVal bLosBuenos As Boolean) As Integer
        Dim nNumDat As Integer
        Dim dFechaFin As Date, dFechaIni As Date
        If NumeroDatos > 0 Then
            If _fechaIni = #1/1/1000# Then _fechaIni = FechaInicio
            If _fechaFin = #1/1/1000# Then _fechaFin = FechaFinal
            ' The bounds may arrive in either order. A window equal to the whole series is
            ' answered from the stored counts without scanning.
            dFechaIni = fMin(_fechaIni, _fechaFin)
            dFechaFin = fMax(_fechaIni, _fechaFin)
            If dFechaIni = FechaInicio And dFechaFin = FechaFinal Then
                If bLosBuenos Then
                    Return NumeroDatosBuenos
                Else
                    Return NumeroDatos - NumeroDatosBuenos
                End If
            End If
            Dim i1 As Integer, i2 As Integer, i As Integer, iIni As Integer, iFin As Integer
            i1 = Index(dFechaIni) : i2 = Index(dFechaFin)
            ' Otherwise only the window's slots that lie inside the data are scanned.
            iIni = fMax(1, i1) : iFin = fMin(i2, NumeroDatos)
            nNumDat = 0
            For i = iIni To iFin
                If bLosBuenos Then
                    If valores(i) <> ValorNulo Then nNumDat = nNumDat + 1
                Else
                    If valores(i) = ValorNulo Then nNumDat = nNumDat + 1
                End If
            Next
            ' For missing data, window slots lying outside the series count as missing too.
            ' Example: with 12 slots, a window over slots -1 to 14 adds 2 for slots -1 and 0 and 2
            ' for slots 13 and 14 to the nulls found in 1..12.
            If Not bLosBuenos Then
                If i1 < 1 Then nNumDat = nNumDat - i1 + 1
                If i2 > NumeroDatos Then nNumDat = nNumDat + (i2 - NumeroDatos)
            End If
        Else
            nNumDat = 0
        End If
        Return nNumDat
    End Function
    Public Overloads Overrides Function obtenerDatosVector(ByRef serX() As Single, ByRef serY() As Single) As Integer
        Dim i As Integer
        ' X holds each slot's start date as a day count through ToTotalDays, and Y the stored
        ' value, nulls included. Both arrays are 1-based with element 0 left at 0, and the slot
        ' count is returned.
        ReDim serX(numDatos)
        ReDim serY(numDatos)
        For i = 1 To numDatos
            serX(i) = Index(i).ToTotalDays
            serY(i) = valores(i)
        Next
        Return numDatos
    End Function
    Public Overloads Function obtenerDatosVector() As Single()
        Dim valor() As Single
        Dim nI As Integer
        ' Returns a copy of the storage, 1-based with element 0 at 0, so callers can change it
        ' without touching the series.
        ReDim valor(valores.Length - 1)
        For nI = 1 To valores.Length - 1
            valor(nI) = valores(nI)
        Next
        Return valor
    End Function
    Public Overloads Function obtenerDatosVector(ByVal _ITempo As ITratamientoTempo, Optional ByVal bRedondeaFec As Boolean = False, Optional ByVal bSoloLapsoExacto As Boolean = False) As Single()
        ' Takes the window, unit and step from another object.
        Return obtenerDatosVector(_ITempo.FechaInicio, _ITempo.FechaFinal, _
                                  _ITempo.TratamientoTemporal, _ITempo.Intervalo, bRedondeaFec, bSoloLapsoExacto)
    End Function
    Public Overloads Function obtenerDatosVector(ByVal _fechaIni As Date, _
                                       ByVal _fechaFin As Date, _
                                       Optional ByVal _tratamiento As Tratamiento_Temporal = Tratamiento_Temporal.nulo, _
                                       Optional ByVal _inter As Integer = 0, _
                                       Optional ByVal bRedondeaFec As Boolean = False, _
                                       Optional ByVal bSoloLapsoExacto As Boolean = False) As Single()
        Dim serieTempo As clsSerieDatosTempo
        ' This local nIntervalo hides the field of the same name. In this method it is the
        ' requested step, and the series' own step is read through Intervalo.
        Dim fechaMin As Date, fechaMax As Date, tratamiento As Tratamiento_Temporal, nIntervalo As Integer
        Dim nIni2 As Integer, nFin2 As Integer, nCop2 As Integer, nI As Integer
        Dim sVectRet() As Single

        fechaMin = fMin(_fechaIni, _fechaFin) : fechaMax = fMax(_fechaIni, _fechaFin)
        ' A treatment of nulo or a step of 0 means this series' own.
        tratamiento = If(_tratamiento = Tratamiento_Temporal.nulo, TratamientoTemporal, _tratamiento)
        nIntervalo = If(_inter = 0, Intervalo, _inter)
        If bRedondeaFec Then
            fechaMin = redondeaFecha(fechaMin, tratamiento, True)
            fechaMax = redondeaFecha(fechaMax, tratamiento, False)
        End If
        ' With bSoloLapsoExacto, a window reaching outside the data returns a vector holding only
        ' element 0. Otherwise the window is clipped to the series span. Slots are computed on
        ' this series' own grid.
        nIni2 = Index(fechaMin) : nFin2 = Index(fechaMax)
        If bSoloLapsoExacto Then
            If Not (nIni2 >= 1 And nFin2 <= numDatos) Then
                ReDim sVectRet(0)
                Return sVectRet
            End If
        Else
            fechaMin = fMax(FechaInicio, fechaMin)
            fechaMax = fMin(FechaFinal, fechaMax)
        End If
        ' On the same grid, values are copied straight from valores, whole or as a slice. Example:
        ' monthly from January 1950, a window from March to June 1950 gives slots 3 to 6, returned
        ' at 1..4.
        If tratamiento = TratamientoTemporal And nIntervalo = Intervalo Then
            If fechaMin = FechaInicio And fechaMax = FechaFinal Then
                sVectRet = obtenerDatosVector()
            Else
                nIni2 = Index(fechaMin) : nFin2 = Index(fechaMax)
                ReDim sVectRet(nFin2 - nIni2 + 1)
                nCop2 = 0
                For nI = nIni2 To nFin2
                    nCop2 = nCop2 + 1
                    sVectRet(nCop2) = valores(nI)
                Next
            End If
            Return sVectRet
        End If
        ' On another grid, a series with a step above 1 is first expanded to step 1 by
        ' funSeries.valoresExpande into a temporary series; otherwise a clone is used.
        If Intervalo > 1 Then
            sVectRet = funSeries.valoresExpande(Me)
            serieTempo = New clsSerieDatosTempo(Nombre, FechaInicio, sVectRet, TratamientoTemporal)
        Else
            serieTempo = clonaClase()
        End If
        ' After expansion, the same unit with step 1 is a plain slice again.
        If tratamiento = serieTempo.TratamientoTemporal And nIntervalo = 1 Then
            If fechaMin = serieTempo.FechaInicio And fechaMax = serieTempo.FechaFinal Then
                sVectRet = serieTempo.obtenerDatosVector()
            Else
                nIni2 = serieTempo.Index(fechaMin) : nFin2 = serieTempo.Index(fechaMax)
                ReDim sVectRet(nFin2 - nIni2 + 1)
                nCop2 = 0
                For nI = nIni2 To nFin2
                    nCop2 = nCop2 + 1
                    sVectRet(nCop2) = serieTempo(nI)
                Next
            End If
            Return sVectRet
        ElseIf tratamiento >= serieTempo.TratamientoTemporal Then
            sVectRet = funSeries.valoresAgrupar(serieTempo, fechaMin, fechaMax, tratamiento, nIntervalo)
        Else
            sVectRet = funSeries.valoresSeparar(serieTempo, fechaMin, fechaMax, tratamiento, nIntervalo)
        End If
        Return sVectRet
    End Function
    Public Overrides Function sePuedeCerrar() As Boolean
        ' Closing is allowed only when there are no unsaved changes.
        Return Not HayCambios
    End Function
    ''' <summary>
    ''' Serializa toda la clase a formato XML
    ''' </summary>
    ''' <param name="writer">Obtjeto de escritura en el que se serializa todo el objeto</param>
    ''' <returns>Verdadero o Falso si no se serializa correctamente</returns>
    Public Overrides Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        Dim U As String, V As String
        Dim nI As Integer, nCop As Integer, numGr As Integer, numInterm As Integer, nCuGr As Integer

        ' Layout that DeSerializaXML reads back: SerieTempo holds the base part, a Temporal block,
        ' type, units and value type, then Datos with the null value, the counts and VectorDatos.
        ' On loading, fechaFin, the extremes and numDatosOK are ignored and rebuilt from the data.
        writer.WriteStartElement("SerieTempo")
        Call MyBase.SerializaXML(writer)
        writer.WriteStartElement("Temporal")
        writer.WriteElementString("fechaInicio", Format(FechaInicio, "dd/MM/yyyy"))
        writer.WriteElementString("fechaFin", Format(FechaFinal, "dd/MM/yyyy"))
        writer.WriteElementString("formatoFecha", FormatoFecha)
        writer.WriteComment(APLI_TRASERO_TIPOTRATA)
        ' Treatment and series type are written as numbers, with the comments beside them carrying
        ' readable text.
        writer.WriteElementString("tipoTratamiento", CType(TratamientoTemporal, Byte).ToString)
        writer.WriteComment(APLI_TRASERO_AGRUPA & " (" & Intervalo & " " & _
                            Choose(CInt(TratamientoTemporal) + 1, "", _
                                   APLI_TRASERO_UNIS_DIA & "/" & APLI_TRASERO_UNIS_DIAS, _
                                   APLI_TRASERO_UNIS_MES & "/" & APLI_TRASERO_UNIS_MESES, _
                                   APLI_TRASERO_UNIS_AGNO & "/" & APLI_TRASERO_UNIS_AGNUS, _
                                   APLI_TRASERO_UNIS_AGNO & "/" & APLI_TRASERO_UNIS_AGNUS).ToString & ")")
        writer.WriteElementString("intervalo", Intervalo)
        writer.WriteEndElement()


        writer.WriteComment(APLI_TRASERO_ROTU_TIPOSERIE & " : " & CType(TipoSerieTemporal, Byte).ToString & "= " & EnumToString(TipoSerieTemporal))
        writer.WriteElementString("tipoSerie", CType(TipoSerieTemporal, Byte).ToString)
        writer.WriteElementString("unidades", Unidades)
        writer.WriteComment(APLI_TRASERO_TIPODATO)
        writer.WriteElementString("tipoValor", TipoValor)
        writer.WriteStartElement("Datos")
        writer.WriteElementString("valorMax", ValorMax)
        writer.WriteElementString("valorMin", ValorMin)
        writer.WriteElementString("valorNulo", ValorNulo)
        writer.WriteComment(APLI_TRASERO_NUMDATOSOK)
        writer.WriteElementString("numDatosOK", NumeroDatosBuenos)
        writer.WriteComment(APLI_TRASERO_NUMDATOS)
        writer.WriteElementString("numDatos", NumeroDatos)
        writer.WriteStartElement("VectorDatos")
        ' Values are written in groups of 500 per Lista_n element, and numero gives the group
        ' count. Example: 1234 values give 1234 \ 500 = 2, plus 1 for the remainder of 234, so
        ' Lista_1 and Lista_2 hold 500 each and Lista_3 holds 234.
        nCop = 500 : numGr = (NumeroDatos \ nCop) + If(numDatos Mod nCop > 0, 1, 0)
        writer.WriteComment(numGr.ToString & " x " & nCop.ToString & " >= " & NumeroDatos.ToString)
        writer.WriteElementString("numero", numGr.ToString)

        V = "" : nCuGr = 0 : numInterm = 0
        ' Each value is preceded by a space, with NULO standing for the null value. A group is
        ' flushed when it reaches 500 or at the last slot, so an empty series writes no Lista
        ' element.
        For nI = 1 To valores.Length - 1
            numInterm = numInterm + 1
            If valores(nI) = nValNul Then
                U = "NULO"
            Else
                ' Single.ToString follows the current culture, and the reader parses each token
                ' with ToNumber.
                U = valores(nI).ToString
            End If
            V &= " " & U
            If numInterm = nCop OrElse nI = valores.Length - 1 Then
                nCuGr = nCuGr + 1
                writer.WriteElementString("Lista_" & nCuGr.ToString, V)
                numInterm = 0 : V = ""
            End If
        Next
        ' Closes VectorDatos, Datos and SerieTempo in that order.
        writer.WriteEndElement()
        writer.WriteEndElement()
        writer.WriteEndElement()
        Return True
    End Function
#End Region
End Class
