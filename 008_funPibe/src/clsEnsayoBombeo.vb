Imports funGene
Imports funGene.funDeclara
Imports funHidro

''' <summary>
''' Un ensayo de bombeo: el pozo de bombeo (primer punto de misPuntos), los piezómetros, el
''' manantial, el régimen de bombeo (escalones o ciclo), los estratos del acuífero y las
''' interpretaciones. Los tiempos van en minutos desde FechaInicio.
''' </summary>
<Serializable()> _
Public Class clsEnsayoBombeo

    Private numID As Integer
    Private sNombre As String
    Private _fechaInicio As DateTime
    Private _conexion As clsConexBD
    Private _pozoBombeo As clsPuntoObserva
    Private _vista As brimeTec.clsVista

    ' datos generales del ensayo
    Public sPaga As String, sRealiza As String, sControla As String
    Public nGrupo As Integer, sGrupo As String
    Public nBomba As Integer, sBomba As String
    Public nAspira As Single, nDiam As Integer
    Public sObserva As String, sProye As String
    ' duración en minutos (fin del último escalón)
    Public nDuracion As Single

    ' curva característica s = A·Q + B·Q^n
    Public nAACc As Single, nBBCc As Single, nNNCc As Single

    ' régimen de bombeo
    Public bPozoRecarga As Boolean
    Public bCICLO As Boolean
    Public numAgnus As Integer
    Public caudalCiclico As Single
    ' horas diarias de bombeo de cada mes, índices 1 (enero) a 12 (diciembre)
    Public aHoraMes(12) As Single
    ' escalones: nHasta minuto final del escalón, nDatoS caudal
    Public aBombeo As List(Of vDatos)

    Public misPuntos As List(Of clsPuntoObserva)
    Public elManantial As clsPuntoObserva
    Public misEstratos As List(Of clsAcuiEstra)
    Public misInterpreta As List(Of clsInterpreta)

    Public Sub New(ByVal esaConexion As clsConexBD)
        _conexion = esaConexion
        numID = 0
        sNombre = ""
        _fechaInicio = Now
        sPaga = "" : sRealiza = "" : sControla = ""
        sGrupo = "" : sBomba = "" : sObserva = "" : sProye = ""
        aBombeo = New List(Of vDatos)
        misPuntos = New List(Of clsPuntoObserva)
        misEstratos = New List(Of clsAcuiEstra)
        misInterpreta = New List(Of clsInterpreta)
        _pozoBombeo = New clsPuntoObserva(Me) With {.SoyPozoBombeo = True, .Nombre = APLI_PIBE_ITEM_POZOBOMBEO}
        misPuntos.Add(_pozoBombeo)
        renumeraPuntos()
        Dim oProyecto As New brimeTec.clsProyectoMisSapos(Reflection.Assembly.GetEntryAssembly()) With {.Nombre = APLI_PIBE_ROTU_VISTA}
        _vista = New brimeTec.clsVista(oProyecto) With {.Nombre = APLI_PIBE_ROTU_VISTA}
    End Sub

    Public Property IDE() As Integer
        Get
            Return numID
        End Get
        Set(ByVal value As Integer)
            numID = value
        End Set
    End Property

    Public Property Nombre() As String
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property

    Public ReadOnly Property Conexion() As clsConexBD
        Get
            Return _conexion
        End Get
    End Property

    Public Property FechaInicio() As DateTime
        Get
            Return _fechaInicio
        End Get
        Set(ByVal value As DateTime)
            _fechaInicio = value
        End Set
    End Property

    Public ReadOnly Property FechaFin() As DateTime
        Get
            Return _fechaInicio.AddMinutes(nDuracion)
        End Get
    End Property

    Public ReadOnly Property PozoBombeo() As clsPuntoObserva
        Get
            Return _pozoBombeo
        End Get
    End Property

    Public ReadOnly Property LosPuntos() As List(Of clsPuntoObserva)
        Get
            Return misPuntos
        End Get
    End Property

    Public ReadOnly Property Vista() As brimeTec.clsVista
        Get
            Return _vista
        End Get
    End Property

    Default Public ReadOnly Property Interpretacion(ByVal n As Integer) As clsInterpreta
        Get
            Return misInterpreta(n)
        End Get
    End Property

    Public Function AddPunto(ByVal elPunto As clsPuntoObserva) As Boolean
        misPuntos.Add(elPunto)
        elPunto.IDE = misPuntos.Count
        Return True
    End Function

    ''' <summary>Posición en misPuntos del punto con la misma hoja, octante y punto; -1 si no está.</summary>
    Public Function estaElPunto(ByVal elPunto As clsPuntoDalronia) As Integer
        For i As Integer = 0 To misPuntos.Count - 1
            If misPuntos(i).Hoja = elPunto.Hoja AndAlso misPuntos(i).Octante = elPunto.Octante _
                AndAlso misPuntos(i).Punto = elPunto.Punto Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Numera los puntos 1..n en su orden; el manantial lleva el n + 1.</summary>
    Public Sub renumeraPuntos()
        For i As Integer = 0 To misPuntos.Count - 1
            misPuntos(i).IDE = i + 1
        Next
        If elManantial IsNot Nothing Then elManantial.IDE = misPuntos.Count + 1
    End Sub

    Public Function AddInterpretacion(ByVal esaInterpreta As clsInterpreta) As Boolean
        misInterpreta.Add(esaInterpreta)
        esaInterpreta.IDE = misInterpreta.Count
        Return True
    End Function

    Public Function ClearInterpretaciones() As Boolean
        misInterpreta.Clear()
        Return True
    End Function

    ''' <summary>
    ''' Caudal de bombeo en el minuto dado. Con escalones, el del primer escalón que acaba en ese
    ''' minuto o después (0 pasado el último). En ciclo, caudalCiclico durante las horas de bombeo
    ''' de cada día (aHoraMes del mes) y 0 el resto del día o pasados numAgnus años.
    ''' </summary>
    Public Function asignaCaudal(ByVal nMinuto As Single) As Single
        If bCICLO Then
            Dim fecha As DateTime = _fechaInicio.AddMinutes(nMinuto)
            If fecha >= _fechaInicio.AddYears(numAgnus) Then Return 0
            Dim nDia As Integer = CInt(Math.Floor(nMinuto / 1440))
            Dim nMinDia As Single = nMinuto - nDia * 1440
            Dim nMes As Integer = _fechaInicio.AddDays(nDia).Month
            If nMinDia <= 60 * aHoraMes(nMes) Then Return caudalCiclico
            Return 0
        End If
        For Each elDato As vDatos In aBombeo
            If elDato.nHasta.HasValue AndAlso nMinuto <= elDato.nHasta.Value Then
                Return If(elDato.nDatoS.HasValue, elDato.nDatoS.Value, 0)
            End If
        Next
        Return 0
    End Function

    ''' <summary>Graba la vista del ensayo en el archivo XML dado.</summary>
    Public Function serializaVista(ByVal oArchivo As clsArchivo) As Boolean
        Try
            Using writer As New Xml.XmlTextWriter(oArchivo.NombreCompleto, System.Text.Encoding.UTF8)
                writer.Formatting = Xml.Formatting.Indented
                writer.WriteStartDocument()
                writer.WriteStartElement("Vista")
                If Not _vista.SerializaXML(writer) Then Return False
                writer.WriteEndElement()
                writer.WriteEndDocument()
            End Using
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>Lee la vista del ensayo del archivo XML dado, escrito por serializaVista.</summary>
    Public Function deserializaVista(ByVal oArchivo As clsArchivo) As Boolean
        Try
            Dim doc As New Xml.XmlDocument
            doc.Load(oArchivo.NombreCompleto)
            Return _vista.DeSerializaXML(N_VERSION, "Vista/", doc)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        Return sNombre
    End Function

End Class
