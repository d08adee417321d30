' Holds one test run on a well: its start time and duration, the well and aquifer figures read by
' the interpretations, a table of timed level readings and a list of clsInterpretaSlug
' interpretations. A new ensayo gets its defaults from iniciaClase, and DeSerializaXML runs the
' same reset before it reloads the values under a caller-given XPath prefix. SerializaXML writes
' the child elements under the names DeSerializaXML reads back. Unsaved changes are tracked in two
' places: this ensayo's own flag and each interpretation's flag. compruebaCambios, sePuedeCerrar
' and desmarcaCambios all walk both.
Imports funGene
Imports funGene.funDeclara
Imports funPibe
Imports funTrasero
Imports funSuiteCH
Imports System.Xml

<Serializable()> Partial Public Class clsEnsayoSlug
    Implements IConNombre_Guarda


    ''' <summary>
    ''' Exposed as IDE; copiaClase copies it, so a clone carries the same identifier as its source.
    ''' </summary>
    Private numID As Integer
    Private miPozo As clsPozoEnsayo

    Private sNombre As String
    Private _tipo As tipo_ensayo
    Private _fechaInicio As DateTime
    Public nDuracion As Single, sObserva As String
    Public NivelIni As Single, H As Single, H0 As Single
    Public RC As Single, RW As Single, LI As Single, LW As Single, QQ As Single
    Public NUEMP As Integer, bSoyLibre As Boolean
    Public nIniTramo As Single, nFinTramo As Single
    ''' <summary>
    ''' Non-generic list of oMedida readings; AddMedida keeps it ordered through comparaMedidas, but
    ''' SustituyeMedida and the LasMedidas setter do not re-sort it.
    ''' </summary>
    Private misMedidas As ArrayList
    Private misInterpreta As List(Of clsInterpretaSlug)
    ''' <summary>
    ''' Number of implied decimals in the stored reading times; DeSerializaXML divides the last time
    ''' by 10 to this power to get nDuracion.
    ''' </summary>
    Public decimales_tiempo As Integer

    ''' <summary>
    ''' Appends and then re-sorts the whole list, so the new reading may end up at any index. Always
    ''' returns True.
    ''' </summary>
    Public Function AddMedida(ByVal laMedida As oMedida) As Boolean
        Dim miComparador As New comparaMedidas
        misMedidas.Add(laMedida)
        misMedidas.Sort(miComparador)
        Return True
    End Function

    ''' <summary>
    ''' ArrayList.Remove drops the first element equal to laMedida and does nothing if none matches;
    ''' the result is True either way.
    ''' </summary>
    Public Function RemoveMedida(ByVal laMedida As oMedida) As Boolean
        misMedidas.Remove(laMedida)
        Return True
    End Function

    ''' <summary>
    ''' Replaces in place without re-sorting, so the caller keeps the time order. An index outside
    ''' 0..Count-1 throws from RemoveAt before anything changes.
    ''' </summary>
    Public Function SustituyeMedida(ByVal nIndex As Integer, ByVal laMedida As oMedida) As Boolean
        misMedidas.RemoveAt(nIndex)
        misMedidas.Insert(nIndex, laMedida)

        Return True
    End Function

    Public Property LasMedidas() As ArrayList
        Get
            Return misMedidas
        End Get
        Set(ByVal Value As ArrayList)
            misMedidas = Value
        End Set
    End Property

    ''' <summary>
    ''' A new ensayo always has the instant-0 reading, so this is True; it can be False after a load
    ''' whose XML has no readings.
    ''' </summary>
    Public ReadOnly Property HayMedidas() As Boolean
        Get
            Return (misMedidas.Count > 0)
        End Get
    End Property


    ''' <summary>
    ''' Rejects an interpretation whose Nombre is empty (VB also treats Nothing as empty here). The
    ''' IDE is the position it will take: with two stored, the new one gets 3.
    ''' </summary>
    Public Function AddInterpretacion(ByVal esaInterpreta As clsInterpretaSlug) As Boolean
        If esaInterpreta.Nombre <> "" Then
            esaInterpreta.IDE = misInterpreta.Count + 1
            misInterpreta.Add(esaInterpreta)
            Return True
        End If
        Return False
    End Function

    Public Function ClearInterpretaciones() As Boolean
        misInterpreta.Clear()
        Return True
    End Function

    ''' <summary>
    ''' After a removal the remaining items are renumbered, so IDEs stay 1..n with no gap.
    ''' </summary>
    Public Function RemoveInterpretacion(ByVal esaInterpreta As clsInterpretaSlug) As Boolean
        misInterpreta.Remove(esaInterpreta)
        'renumera
        Return renumeraItems()
    End Function

    ''' <summary>
    ''' Numbers the interpretations 1, 2, 3... in list order, overwriting any IDE they held.
    ''' </summary>
    Public Function renumeraItems() As Boolean
        Dim i As Integer = 0
        For Each esaInterpreta As clsInterpretaSlug In LasInterpretaciones
            i += 1
            esaInterpreta.IDE = i
        Next

        Return True
    End Function

    ''' <summary>
    ''' Like SustituyeMedida, an out-of-range index throws. The new item's IDE is left as given, not
    ''' renumbered.
    ''' </summary>
    Public Function SustituyeInterpretacion(ByVal nIndex As Integer, ByVal esaInterpreta As clsInterpretaSlug) As Boolean
        misInterpreta.RemoveAt(nIndex)
        misInterpreta.Insert(nIndex, esaInterpreta)

        Return True
    End Function

    Public Property LasInterpretaciones() As List(Of clsInterpretaSlug)
        Get
            Return misInterpreta
        End Get
        Set(ByVal Value As List(Of clsInterpretaSlug))
            misInterpreta = Value
        End Set
    End Property
    ''' <summary>
    ''' Default indexer. The index is bounded by fMin/fMax to 0..Count-1, so with three items n = -2
    ''' reads item 0 and n = 9 reads item 2. An empty list still throws.
    ''' </summary>
    Default Public Property Interpretacion(ByVal n As Integer) As clsInterpretaSlug
        Get
            n = fMax(0, fMin(n, misInterpreta.Count - 1))
            Return misInterpreta(n)
        End Get
        Set(ByVal value As clsInterpretaSlug)
            n = fMax(0, fMin(n, misInterpreta.Count - 1))
            misInterpreta(n) = value
        End Set
    End Property
    '

    Public Property FechaInicio() As DateTime
        Get
            Return _fechaInicio
        End Get
        Set(ByVal Value As DateTime)
            ' A value outside the range checked by InterCerrado against 1900-01-01 and 2100-01-01
            ' is ignored silently, and the previous start time stays.
            If InterCerrado(New DateTime(1900, 1, 1), Value, New DateTime(2100, 1, 1)) Then
                _fechaInicio = Value
            End If
        End Set
    End Property
    '
    ' readonly
    '
    Public ReadOnly Property FechaFin() As DateTime
        Get
            ' Adds nDuracion as whole seconds, rounded by Math.Round, which sends halves to the
            ' even number: 90.6 adds 91 s and 2.5 adds 2 s.
            Return DateAdd(DateInterval.Second, CInt(Math.Round(nDuracion, 0)), _fechaInicio)
        End Get
    End Property

    ''' <summary>
    ''' Only this ensayo's own flag; use compruebaCambios to include the interpretations.
    ''' </summary>
    Public Property HayCambios() As Boolean Implements funGene.funDeclara.IConNombre_Guarda.HayCambios
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property
    Public Property IDE() As Integer Implements funGene.funDeclara.IConNombre_Guarda.IDE
        Get
            Return numID
        End Get
        Set(ByVal value As Integer)
            numID = value
        End Set
    End Property

    Public Property Nombre() As String Implements funGene.funDeclara.IConNombre_Guarda.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal Value As String)
            ' A blank or whitespace-only name is ignored and the old name is kept; DeSerializaXML
            ' relies on this when the nombre element is empty.
            If Value.Trim.Length > 0 Then
                sNombre = (Value)
            End If
        End Set
    End Property

    Public Property PozoEnsayo() As clsPozoEnsayo
        Get
            Return miPozo
        End Get
        Set(ByVal Value As clsPozoEnsayo)
            miPozo = Value
        End Set
    End Property

    ''' <summary>
    ''' Reaches the project through the well, so it needs PozoEnsayo to be set.
    ''' </summary>
    Public ReadOnly Property Proyecto() As clsProyectoSlugTest
        Get
            Return miPozo.MiProyecto
        End Get
    End Property

    Public Property TipoEnsayo() As tipo_ensayo
        Get
            Return _tipo
        End Get
        Set(ByVal Value As tipo_ensayo)
            _tipo = Value
        End Set
    End Property

    ' ---------------------------------------------------------------------------------
    ' Subs y funciones generales
    ' ---------------------------------------------------------------------------------
    '
    ' xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx Subs y funciones generales
    ' inicia varios
    Public Sub New(ByVal elPunto As clsPozoEnsayo)
        ' Runs before the well is assigned, so the default interpretation built inside iniciaClase
        ' gets an ensayo whose miPozo is still Nothing.
        iniciaClase()

        miPozo = elPunto

    End Sub

    ''' <summary>
    ''' Shared by the constructor and DeSerializaXML, so any field added here also gets reset before
    ''' every load.
    ''' </summary>
    Private Sub iniciaClase()
        ' Valores por defecto de un ensayo nuevo; el pozo no se toca.
        numID = 0
        ' Default name taken from the app's item label for an ensayo.
        sNombre = APLI_SLUG_ITEM_ENSAYO.ToUpperFirst
        _tipo = tipo_ensayo.None
        _fechaInicio = Now
        nDuracion = 0 : sObserva = ""
        NivelIni = 0 : H = 0 : H0 = 0
        RC = 0 : RW = 0 : LI = 0 : LW = 0 : QQ = 0
        NUEMP = 0 : bSoyLibre = False
        nIniTramo = 0 : nFinTramo = 0
        decimales_tiempo = 0
        ' NivelIni was set to 0 just above, so the instant-0 reading always starts with level 0,
        ' not the well's level.
        misMedidas = New ArrayList
        ' Y con la medida del instante 0 (el nivel inicial), primera fila de la tabla de medidas;
        ' no entra en el ajuste, que toma solo las medidas útiles.
        misMedidas.Add(New oMedida With {.Minu = 0, .Nivel = NivelIni, .Observa = "", .Util = False})
        misInterpreta = New List(Of clsInterpretaSlug)
        ' Todo ensayo nuevo empieza con una interpretación por defecto.
        misInterpreta.Add(New clsInterpretaSlug(Me) With {.IDE = 1})
        ' Cleared last so a fresh or just-reset ensayo does not count as modified.
        bHayCambios = False
    End Sub

    'xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx Overrides

    Private bHayCambios As Boolean
    ''' <summary>
    ''' The constructor fills in defaults and a fresh default interpretation; copiaClase with True
    ''' then overwrites all of them, including the interpretation list.
    ''' </summary>
    Public Function clonaClase() As clsEnsayoSlug
        clonaClase = New clsEnsayoSlug(miPozo)
        clonaClase.copiaClase(Me, True)
    End Function


    ''' <summary>
    ''' Copies every field, the change flag included, so the copy is dirty exactly when the source
    ''' is.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsEnsayoSlug, ByVal bClonaDatos As Boolean)
        '    Soy una copia exacta de otra.
        numID = oClaseOri.numID
        ' el ID
        miPozo = oClaseOri.miPozo
        ' mi punto

        sNombre = oClaseOri.sNombre
        _tipo = oClaseOri._tipo
        _fechaInicio = oClaseOri._fechaInicio
        nDuracion = oClaseOri.nDuracion
        sObserva = oClaseOri.sObserva
        NivelIni = oClaseOri.NivelIni
        H = oClaseOri.H
        H0 = oClaseOri.H0
        RC = oClaseOri.RC
        RW = oClaseOri.RW
        LI = oClaseOri.LI
        LW = oClaseOri.LW
        QQ = oClaseOri.QQ
        NUEMP = oClaseOri.NUEMP
        bSoyLibre = oClaseOri.bSoyLibre
        decimales_tiempo = oClaseOri.decimales_tiempo
        nIniTramo = oClaseOri.nIniTramo
        nFinTramo = oClaseOri.nFinTramo
        bHayCambios = oClaseOri.bHayCambios

        Dim otraEnsayada As oMedida
        Dim otraInterpreta As clsInterpretaSlug

        ' With bClonaDatos the reading list is new, but it holds the same oMedida objects as the
        ' source. Interpretations are cloned one by one. Without it, both lists are the very same
        ' objects as the source's, so edits through either ensayo show in both. New lists are made,
        ' so lists shared with another ensayo through an earlier uncloned copy keep their entries.
        If bClonaDatos Then
            'las medidas
            misMedidas = New ArrayList
            For Each otraEnsayada In oClaseOri.misMedidas
                misMedidas.Add(otraEnsayada)
            Next
            'las interpretaciones
            misInterpreta = New List(Of clsInterpretaSlug)
            For Each otraInterpreta In oClaseOri.misInterpreta
                misInterpreta.Add(otraInterpreta.clonaClase())
            Next
        Else
            ' las comparten.
            misMedidas = oClaseOri.misMedidas
            misInterpreta = oClaseOri.misInterpreta
        End If

    End Sub

    ''' <summary>
    ''' Ensayo flag first, then each interpretation in turn; stops at the first change it finds.
    ''' </summary>
    Public Overridable Function compruebaCambios() As Boolean
        If HayCambios Then Return True
        For Each otraInterpreta As clsInterpretaSlug In misInterpreta
            If otraInterpreta.HayCambios Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' cabecera is an XPath prefix ending where the child names start, e.g. "…/Ensayo_1/". Returns
    ''' False on any exception, and the object may then be left partly loaded, since the reset has
    ''' already run.
    ''' </summary>
    Public Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As XmlDocument) As Boolean
        Try
            ' Reset first, so any element missing from the XML leaves the constructor default in
            ' place.
            iniciaClase()
            '
            Dim child As XmlNode = doc.SelectSingleNode(cabecera & "id")
            If Not child Is Nothing Then
                ' The string is converted implicitly to Integer; text that is not a number throws,
                ' and the load returns False.
                IDE = child.InnerXml
            End If
            '
            child = doc.SelectSingleNode(cabecera & "nombre")
            If Not child Is Nothing Then
                Nombre = child.InnerText
            End If
            '
            child = doc.SelectSingleNode(cabecera & "tipo")
            If Not child Is Nothing Then
                ' The tipo element holds the numeric enum value written by SerializaXML, converted
                ' back implicitly.
                _tipo = child.InnerXml
            End If
            '
            child = doc.SelectSingleNode(cabecera & "fechaInicio")
            If Not child Is Nothing Then
                Dim cFecha As String = child.InnerXml
                ' Reads fixed positions: day at 0-1, month at 3-4, year at 6-9, which matches the
                ' dd/MM/yyyy layout SerializaXML writes, whatever the separator. The time of day
                ' comes back as midnight.
                FechaInicio = New Date(cFecha.Substring(6, 4), cFecha.Substring(3, 2), cFecha.Substring(0, 2))
            Else
                ' A start date is required; Err.Raise throws, the Catch turns it into a False
                ' return.
                Err.Raise(513)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "duracion")
            If Not child Is Nothing Then
                ' This value is replaced further down by the duration taken from the readings.
                nDuracion = CInt(ToNumber(child.InnerXml.ToString))
            End If
            '
            child = doc.SelectSingleNode(cabecera & "nivelInicial")
            If Not child Is Nothing Then
                NivelIni = ToNumber(child.InnerXml.ToString)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "espesorSaturado")
            If Not child Is Nothing Then
                H = ToNumber(child.InnerXml.ToString)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "ascensoInicial")
            If Not child Is Nothing Then
                H0 = ToNumber(child.InnerXml.ToString)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "radioEntubacion")
            If Not child Is Nothing Then
                RC = ToNumber(child.InnerXml.ToString)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "radioFiltrante")
            If Not child Is Nothing Then
                RW = ToNumber(child.InnerXml.ToString)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "largoRejilla")
            If Not child Is Nothing Then
                LI = ToNumber(child.InnerXml.ToString)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "penetraAcuifero")
            If Not child Is Nothing Then
                LW = ToNumber(child.InnerXml.ToString)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "caudalInyecta")
            If Not child Is Nothing Then
                QQ = ToNumber(child.InnerXml.ToString)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "porosidadGravas")
            If Not child Is Nothing Then
                NUEMP = ToNumber(child.InnerXml.ToString)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "acuiLibre")
            If Not child Is Nothing Then
                ' Accepts "1" or "true" in any case; SerializaXML writes Boolean.ToString, so
                ' "True" or "False".
                bSoyLibre = (child.InnerXml = "1" Or child.InnerXml.ToLower = "true")
            End If
            '
            child = doc.SelectSingleNode(cabecera & "tramoInicio")
            If Not child Is Nothing Then
                nIniTramo = ToNumber(child.InnerXml.ToString)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "tramoFin")
            If Not child Is Nothing Then
                nFinTramo = ToNumber(child.InnerXml.ToString)
            End If
            '
            child = doc.SelectSingleNode(cabecera & "observaciones")
            If Not child Is Nothing Then
                sObserva = child.InnerText
            End If
            '
            misMedidas.Clear()
            ' Leer aquí los tipos de flujo...
            child = doc.SelectSingleNode(cabecera & "medidas/Numero")
            ' A missing count means zero readings, which leaves the list empty after the Clear
            ' above.
            Dim nCuantas As Integer = If(child Is Nothing, 0, CInt(child.InnerXml))
            Dim i As Integer
            '
            decimales_tiempo = 0
            child = doc.SelectSingleNode(cabecera & "medidas/decimales_temp")
            If Not child Is Nothing Then
                decimales_tiempo = ToNumber(child.InnerXml.ToString)
            End If
            '
            Dim minutoAnterior As Integer = 0
            ' A missing tiempo on the first reading means time 0, but a first reading without a
            ' level is an error. For later readings times must strictly increase: 0, 5, 5 fails at
            ' the third. minu is declared without an initializer inside the loop, so VB keeps the
            ' previous iteration's value; a later reading with no tiempo thus repeats the last
            ' time and fails the check.
            For i = 1 To nCuantas
                Dim otraMedida As New oMedida
                Dim cPath As String = cabecera & "medidas/Medida_" & i.ToString & "/"
                child = doc.SelectSingleNode(cPath & "tiempo")
                Dim minu As Integer
                If i = 1 Then
                    If Not child Is Nothing Then
                        minu = ToNumber(child.InnerXml.ToString)
                    Else
                        minu = 0
                    End If
                    child = doc.SelectSingleNode(cPath & "nivel")
                    If child Is Nothing OrElse child.InnerXml.ToString.Trim = "" Then
                        Err.Raise(513)
                    Else
                        otraMedida.Nivel = ToNumber(child.InnerXml.ToString)
                    End If
                Else
                    If Not child Is Nothing Then
                        minu = ToNumber(child.InnerXml.ToString)
                    End If
                    If minu <= minutoAnterior Then
                        Err.Raise(513)
                    End If
                    '
                    child = doc.SelectSingleNode(cPath & "nivel")
                    ' A later reading with an empty level keeps oMedida's default level instead of
                    ' failing; SerializaXML writes an empty level when Nivel is not numeric.
                    If Not child Is Nothing AndAlso child.InnerXml.ToString.Trim <> "" Then
                        otraMedida.Nivel = ToNumber(child.InnerXml.ToString)
                    End If
                End If
                otraMedida.Minu = minu
                minutoAnterior = minu

                child = doc.SelectSingleNode(cPath & "observacion")
                If Not child Is Nothing Then
                    otraMedida.Observa = child.InnerText
                End If
                child = doc.SelectSingleNode(cPath & "util")
                If Not child Is Nothing Then
                    Dim cUtil As String = child.InnerXml
                    ' Same "1"/"true" rule as acuiLibre; a missing util marks the reading as not
                    ' usable.
                    otraMedida.Util = (cUtil = "1" Or cUtil.ToLower = "true")
                Else
                    otraMedida.Util = False
                End If
                '
                misMedidas.Add(otraMedida)
            Next


            ' la duración:
            nDuracion = 0
            ' Walks back from the last reading and takes the first Minu that IsNumeric accepts;
            ' with no readings nDuracion stays 0.
            If misMedidas.Count > 0 Then
                Dim laMedida As oMedida
                For i = misMedidas.Count - 1 To 0 Step -1
                    laMedida = misMedidas(i)
                    If IsNumeric(laMedida.Minu) Then
                        nDuracion = CType(misMedidas(i), oMedida).Minu
                        Exit For
                    End If
                Next
                ' The implied-decimals count is bounded to 0..5 before scaling: a last time of
                ' 1250 with decimales_tiempo 2 gives nDuracion 12.5.
                If decimales_tiempo > 0 And nDuracion > 0 Then
                    i = fMax(0, fMin(decimales_tiempo, 5))
                    nDuracion = nDuracion / 10 ^ i
                End If
            End If

            ' las interpretaciones
            ' si no están, no las lee, toma multiples interpretaciones
            '  comos si fuera la vez primera que
            ' llama. 
            ' no es buena cosa, pero ... por ahora nos vale.

            ' ahora a generar una lista de clases...
            misInterpreta.Clear()
            ' Unlike a new ensayo, a load with no interpretations ends with an empty list, because
            ' the default one was cleared just above.
            child = doc.SelectSingleNode(cabecera & "interpretaciones/Numero")
            nCuantas = If(child Is Nothing, 0, CInt(child.InnerXml))
            For i = 1 To nCuantas
                Dim otraInterpreta As New clsInterpretaSlug(Me)
                Dim cPath As String = cabecera & "interpretaciones/Interpretacion_" & i.ToString & "/"
                ' Each interpretation loads with this ensayo as its owner. One that fails to load
                ' is skipped without stopping the load, and renumeraItems below closes the gap in
                ' the IDEs.
                If otraInterpreta.DeSerializaXML(nVersion, cPath, doc) Then
                    misInterpreta.Add(otraInterpreta)
                End If
            Next
            Call renumeraItems()
            DeSerializaXML = True
        Catch ex As Exception
            ' error no detectado durante la carga
            ' es lo más habitual, un error de conversión de un string a un número
            '  debido a un XML mal formado o no conocido a fecha presente.
            DeSerializaXML = False
        End Try
    End Function

    ''' <summary>
    ''' Counterpart of compruebaCambios: clears the ensayo flag and every interpretation's flag.
    ''' </summary>
    Public Sub desmarcaCambios()
        HayCambios = False
        For Each otraInterpreta As clsInterpretaSlug In misInterpreta
            otraInterpreta.HayCambios = False
        Next
    End Sub

    Public Function guardar() As Boolean Implements funGene.funDeclara.IConNombre_Guarda.guardar
        guardar = True
    End Function

    ''' <summary>
    ''' Same dirty test as compruebaCambios, read from the field directly; the answer is whatever
    ''' confirCerrar returns for that state and the warning text.
    ''' </summary>
    Public Function sePuedeCerrar() As Boolean Implements funGene.funDeclara.IConNombre_Guarda.sePuedeCerrar
        Dim bCambios As Boolean = False
        bCambios = bHayCambios
        If Not bCambios Then
            For Each otraInterpreta As clsInterpretaSlug In misInterpreta
                If otraInterpreta.HayCambios Then
                    bCambios = True
                    Exit For
                End If
            Next
        End If
        sePuedeCerrar = confirCerrar(Me, bCambios, APLI_PIBE_AVISO82 & "." & vbCrLf & APLI_GENE_AVISO80_1)
    End Function


    ''' <summary>
    ''' Writes only child elements; the caller opens and closes the enclosing element whose path
    ''' becomes cabecera in DeSerializaXML.
    ''' </summary>
    Public Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean
        Try
            ' grabar y ver si carga bien...
            writer.WriteElementString("id", IDE.ToString())
            writer.WriteElementString("nombre", Nombre)
            ' The enum is written as its byte value, the form DeSerializaXML assigns back.
            writer.WriteElementString("tipo", CByte(_tipo).ToString)
            ' Only the date is stored; the time of day in FechaInicio is lost on the round trip.
            writer.WriteElementString("fechaInicio", Format(FechaInicio, "dd/MM/yyyy"))


            ' Written for completeness, but on load the duration is recomputed from the last
            ' reading.
            writer.WriteElementString("duracion", nDuracion.ToString())
            writer.WriteElementString("nivelInicial", NivelIni.ToString())
            writer.WriteElementString("espesorSaturado", H.ToString())
            writer.WriteElementString("ascensoInicial", H0.ToString())
            writer.WriteElementString("radioEntubacion", RC.ToString())
            writer.WriteElementString("radioFiltrante", RW.ToString())
            writer.WriteElementString("largoRejilla", LI.ToString())
            writer.WriteElementString("penetraAcuifero", LW.ToString())
            writer.WriteElementString("caudalInyecta", QQ.ToString())
            writer.WriteElementString("porosidadGravas", NUEMP.ToString())
            writer.WriteElementString("acuiLibre", bSoyLibre.ToString())
            writer.WriteElementString("tramoInicio", nIniTramo.ToString())
            writer.WriteElementString("tramoFin", nFinTramo.ToString())
            writer.WriteElementString("observaciones", sObserva)
            '
            writer.WriteStartElement("medidas")
            ' The count comes first so the reader knows how many Medida_n elements to look for;
            ' they are numbered from 1.
            writer.WriteElementString("Numero", misMedidas.Count.ToString)
            writer.WriteElementString("decimales_temp", decimales_tiempo.ToString)
            Dim nIndice As Integer = 0
            Dim laMedida As oMedida
            Dim laInterpretacion As clsInterpretaSlug
            For Each laMedida In misMedidas
                nIndice += 1
                writer.WriteStartElement("Medida_" & nIndice.ToString)
                writer.WriteElementString("tiempo", laMedida.Minu.ToString)
                ' A non-numeric level is written as empty text, which the reader rejects for the
                ' first reading and skips for later ones.
                If IsNumeric(laMedida.Nivel) Then
                    writer.WriteElementString("nivel", laMedida.Nivel.ToString)
                Else
                    writer.WriteElementString("nivel", "")
                End If
                writer.WriteElementString("observacion", laMedida.Observa)
                writer.WriteElementString("util", laMedida.Util.ToString)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            ' ahora las interpretaciones...
            writer.WriteStartElement("interpretaciones")
            writer.WriteElementString("Numero", misInterpreta.Count.ToString)
            nIndice = 0
            For Each laInterpretacion In misInterpreta
                nIndice += 1
                writer.WriteStartElement("Interpretacion_" & nIndice.ToString)
                ' Each interpretation writes its own children inside Interpretacion_n; its failure
                ' ends this call with False at once.
                If Not laInterpretacion.SerializaXML(writer) Then
                    Return False
                End If
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
        Catch ex As Exception
            Return False
        End Try
        '
        Return True

    End Function

    Public Overrides Function toString() As String
        ' Shows the name and the interval limits, e.g. "Name (2 - 7.5)".
        Return Nombre & " (" & nIniTramo.ToString & " - " & nFinTramo.ToString & ")"
    End Function

End Class
