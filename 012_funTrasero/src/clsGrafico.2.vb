' Holds a chart built from a list of series representations drawn against a horizontal axis, a
' main vertical axis and a secondary vertical axis, and exposes the time-handling and canvas
' properties its interfaces require. A series is added only when its data type matches the chart's
' series type. Each addition widens the axis ranges, while removals recompute them from scratch,
' and removals and reorderings move the 1-based active-series number so it keeps pointing at a
' sensible series. Drawing renders either into an off-screen bitmap sized to the PictureBox or
' into an external Graphics, through dibujarClase. The bar, line and point routines map each data
' pair to pixels on linear or log10 scales. Mouse readouts turn pixel positions back into
' formatted axis values, but only inside the stored drawing area.
Imports System.Drawing.Drawing2D
Imports funGene
Imports funDeclara
Imports funGDI
<Serializable()> Partial Public Class clsGrafico
	Implements funDeclara.ITratamientoTempo
    Implements funGene.funDeclara.IDibujable
    Implements funGene.funDeclara.IEnumerable

    '----------------------------------------------------------------------------------------------------------------
    'control de lienzo
    '----------------------------------------------------------------------------------------------------------------
    'control del dibujo
    '----------------------------------------------------------------------------------------------------------------
    'tratarlos. en interface, por ejemplo, se pondra "al elegir una serie temporal") como caracter
    '----------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------
    'esto para hacer el proceso menos lento, el numero de series de este tipo
    '----------------------------------------------------------------------------------------------------------------
    Private miAreaDibu As RectangleF = New RectangleF
    Public Property FechaFinal() As Date Implements funDeclara.ITratamientoTempo.FechaFinal
        Get
            Return _fechaFinal
        End Get
        Set(ByVal Value As Date)
            ' A date rejected by funMates.InterCerrado against the bounds #1/1/1900# and
            ' #1/1/2100# is dropped without error, and the previous end date stays in place.
            If funMates.InterCerrado(#1/1/1900#, Value, #1/1/2100#) Then
                _fechaFinal = Value
            End If
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property FechaInicio() As Date Implements funDeclara.ITratamientoTempo.FechaInicio
        Get
            Return _fechaInicio
        End Get
        Set(ByVal Value As Date)
            ' Uses the same bounds check as FechaFinal: a date that fails it is ignored and the
            ' old start date is kept.
            If funMates.InterCerrado(#1/1/1900#, Value, #1/1/2100#) Then
                _fechaInicio = Value
            End If
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property FormatoFecha() As String Implements funDeclara.ITratamientoTempo.FormatoFecha
        Get
            Return _formatoFecha
        End Get
        Set(ByVal Value As String)
            Try
                ' Checks the format by formatting the current time with it and parsing the text
                ' back with CDate. If either step throws, the catch leaves the previous format in
                ' place, so only formats that round-trip are stored.
                Dim miFechast As Date = CDate(Format(Now, Value))
                'la fecha de prueba para saber si es bueno el formato de fecha
                _formatoFecha = Value
            Catch e As Exception
                'no hago nada
            End Try
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property Intervalo() As Integer Implements funDeclara.ITratamientoTempo.Intervalo
        Get
            Return numInter
        End Get
        Set(ByVal Value As Integer)
            numInter = Value
            ' Clamps the interval to the range 1..30, so 45 is stored as 30 and 0 or a negative
            ' value is stored as 1.
            numInter = funMates.fMax(1, funMates.fMin(Value, 30))
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property TratamientoTemporal() As funDeclara.Tratamiento_Temporal Implements funDeclara.ITratamientoTempo.TratamientoTemporal
        Get
            Return oTratamientoTemp
        End Get
        Set(ByVal Value As funDeclara.Tratamiento_Temporal)
            oTratamientoTemp = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------

    Public Function fechaUltimoDato() As Date
        ' Delegates to the module function of the same name and passes this chart, because the
        ' class also acts as its own time-handling object.
        Return funTrasero.fechaUltimoDato(Me)
    End Function
    Public Property ClaseTemporal() As funDeclara.ITratamientoTempo Implements funDeclara.ITratamientoTempo.ClaseTemporal
        Get
            Return Me
        End Get
        Set(ByVal value As funDeclara.ITratamientoTempo)
            ' Copies the five time settings straight into the fields, which skips the date-range,
            ' format and 1..30 checks that the individual setters apply. The getter returns this
            ' same instance.
            _fechaInicio = value.FechaInicio
            _fechaFinal = value.FechaFinal
            oTratamientoTemp = value.TratamientoTemporal
            numInter = value.Intervalo
            _formatoFecha = value.FormatoFecha
        End Set
    End Property

    Public Property Borra() As Boolean Implements funGene.funDeclara.IDibujable.Borra
        Get
            Return bToyBorrao
        End Get
        Set(ByVal value As Boolean)
            bToyBorrao = value
        End Set
    End Property

    Public Property HayCambios() As Boolean Implements funGene.funDeclara.IDibujable.HayCambios
        Get
            Return bHeCambiado
        End Get
        Set(ByVal value As Boolean)
            bHeCambiado = value
        End Set
    End Property

    Public Property Height() As Integer Implements funGene.funDeclara.IDibujable.Height
        Get
            Return miRectReal.Height
        End Get
        Set(ByVal value As Integer)
            miRectReal.Height = value
        End Set
    End Property

    Public Property Index() As Integer Implements funGene.funDeclara.IDibujable.Index
        Get
            Return numID
        End Get
        Set(ByVal value As Integer)
            numID = value
        End Set
    End Property

    Public Property Left() As Integer Implements funGene.funDeclara.IDibujable.Left
        Get
            Return miRectReal.Left
        End Get
        Set(ByVal value As Integer)
            ' Sets X rather than Left, so the rectangle moves and its Width is kept. Top does the
            ' same with Y.
            miRectReal.X = value
        End Set
    End Property

    Public Property Lienzo() As PictureBox Implements funGene.funDeclara.IDibujable.Lienzo
        Get
            Return picMapa
        End Get
        Set(ByVal value As PictureBox)
            picMapa = value
        End Set
    End Property

    Public Property Nombre() As String Implements funGene.funDeclara.IDibujable.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            ' A blank or all-whitespace name is ignored, so the chart always keeps its last
            ' non-empty name.
            If value.Trim.Length > 0 Then sNombre = value
        End Set
    End Property

    Public Property Orden() As Integer Implements funGene.funDeclara.IDibujable.Orden
        Get
            Dim numero As Integer = nOrden
            Return numero
        End Get
        Set(ByVal Value As Integer)
            nOrden = Value
        End Set
    End Property

    Public ReadOnly Property Tipo() As funGene.funDeclara.eTiposForm Implements funGene.funDeclara.IDibujable.Tipo
        Get
            ' Constant value, so every instance reports itself as a chart to the code that works
            ' through IDibujable.
            Return funGene.funDeclara.eTiposForm.Grafico
        End Get
    End Property

    Public Property Top() As Integer Implements funGene.funDeclara.IDibujable.Top
        Get
            Return miRectReal.Top
        End Get
        Set(ByVal value As Integer)
            miRectReal.Y = value
        End Set
    End Property

    Public Property Visible() As Boolean Implements funGene.funDeclara.IDibujable.Visible
        Get
            Return bVisible
        End Get
        Set(ByVal value As Boolean)
            bVisible = value
        End Set
    End Property

    Public Property Width() As Integer Implements funGene.funDeclara.IDibujable.Width
        Get
            Return miRectReal.Width
        End Get
        Set(ByVal value As Integer)
            miRectReal.Width = value
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property Count() As Integer
        Get
            Count = misSeries.Count
        End Get
    End Property
    Public ReadOnly Property Enumera() As ArrayList Implements funGene.funDeclara.IEnumerable.Enumera
        Get
            ' Returns the internal series list itself, not a copy. Anything added or removed
            ' through it skips AddSerie's type check, IDE numbering and axis-range update.
            Return misSeries
        End Get
    End Property
    Public Function Item(ByVal Index As Integer) As clsRepresentaSerie
        ' An index outside 0..Count-1, or an empty list, returns Nothing instead of raising an
        ' error.
        If misSeries.Count > 0 AndAlso Index >= 0 And Index < misSeries.Count Then
            Return CType(misSeries.Item(Index), clsRepresentaSerie)
        Else
            Return Nothing
        End If
    End Function
    '----------------------------------------------------------------------------------------------------------------
    Public Property EjeX() As clsEje
        Get
            Return oEjeX
        End Get
        Set(ByVal Value As clsEje)
            oEjeX = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property SegundoEjeVertical() As clsEje
        Get
            Return oEjeY_2
        End Get
        Set(ByVal Value As clsEje)
            oEjeY_2 = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property EjeY() As clsEje
        Get
            Return oEjeY
        End Get
        Set(ByVal Value As clsEje)
            oEjeY = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property FormatoEjeHorizontal() As String
        Get
            Return oEjeX.FormatoDatos
        End Get
        Set(ByVal Value As String)
            ' Setting a format also forces the horizontal axis and its divisions visible.
            ' FormatoEjeVertical does the same for the main vertical axis.
            oEjeX.FormatoDatos = Value
            oEjeX.Visible = True
            oEjeX.VerDivisiones = True
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property FormatoEjeVertical() As String
        Get
            Return oEjeY.FormatoDatos
        End Get
        Set(ByVal Value As String)
            oEjeY.FormatoDatos = Value
            oEjeY.Visible = True
            oEjeY.VerDivisiones = True
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property RotuloHorizontal() As String
        Get
            Return oEjeX.TituloEje.Texto
        End Get
        Set(ByVal Value As String)
            ' The title is stored trimmed. Only a non-empty text switches the title on, and an
            ' empty one never switches it off. RotuloVertical follows the same rule.
            oEjeX.TituloEje.Texto = Value.Trim
            If Value.Trim.Length > 0 Then oEjeX.VerTituloEje = True
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property RotuloVertical() As String
        Get
            Return oEjeY.TituloEje.Texto
        End Get
        Set(ByVal Value As String)
            oEjeY.TituloEje.Texto = Value.Trim
            If Value.Trim.Length > 0 Then oEjeY.VerTituloEje = True
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property SituacionNotas() As funGDI.funDeclara.Ventana
        Get
            Return recPosiNotas
        End Get
        Set(ByVal Value As funGDI.funDeclara.Ventana)
            recPosiNotas = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property TextoEnNotas() As String
        Get
            Return sEsasNotas
        End Get
        Set(ByVal Value As String)
            sEsasNotas = Value
            ' Non-blank notes make the notes window visible. Blank notes leave its visibility as
            ' it was.
            If sEsasNotas.Trim.Length > 0 Then
                recPosiNotas.Visible = True
            End If
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property TipoDeSeries() As funDeclara.Tipo_Serie
        Get
            Return nTipoSeries
        End Get
        Set(ByVal Value As funDeclara.Tipo_Serie)
            nTipoSeries = Value
            'hay que tomar algunas decisiones en ejes segun el tipo de serie
            If nTipoSeries = funDeclara.Tipo_Serie.Temporal Then
                Me.EjeX.SoyTemporal = True
                Me.EjeX.FormatoDatos = funTrasero.formatoFecha(Me.oTratamientoTemp)
            Else
                Me.EjeX.SoyTemporal = False
                Me.EjeX.FormatoDatos = ""
            End If
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property TituloEnNotas() As String
        Get
            Return sTituNotas
        End Get
        Set(ByVal Value As String)
            sTituNotas = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property TituloGrafico() As funGDI.clsTexto
        Get
            Return _tituloGrafico
        End Get
        Set(ByVal Value As funGDI.clsTexto)
            _tituloGrafico = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    Public Property MostrarTituloGrafico() As Boolean
        Get
            Return _tituloGrafico.Visible
        End Get
        Set(ByVal Value As Boolean)
            _tituloGrafico.Visible = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------------------------------
    <System.Xml.Serialization.XmlIgnore()> Public Property serieActiva() As clsRepresentaSerie
        Get
            ' nSerieAct is 1-based, so active series 1 is list item 0.
            Return CType(misSeries(nSerieAct - 1), clsRepresentaSerie)
        End Get
        Set(ByVal Value As clsRepresentaSerie)
            ' IndexOf gives -1 for a series not in the list, which becomes active number 0,
            ' meaning no series is active.
            Dim lugar As Integer = misSeries.IndexOf(Value)
            NumeroSerieActiva = lugar + 1
        End Set
    End Property
    Public Property NumeroSerieActiva() As Integer
        Get
            Return nSerieAct
        End Get
        Set(ByVal Value As Integer)
            ' Every series is first marked inactive so that at most one keeps Activa set. A value
            ' of 0 or less leaves none active.
            Dim miSerie As clsRepresentaSerie
            For Each miSerie In misSeries
                miSerie.Activa = False
            Next
            nSerieAct = Value
            If nSerieAct > 0 Then
                CType(misSeries(nSerieAct - 1), clsRepresentaSerie).Activa = True
            End If
        End Set
    End Property
    Public Sub New()
        iniciaClase()
    End Sub
    Sub New(ByVal _ID As Integer, ByVal _nombre As String, ByVal eseTipo As funDeclara.Tipo_Serie)
        ' Runs the parameterless constructor first so iniciaClase prepares the fields before they
        ' are overwritten.
        Me.New()
        numID = _ID
        sNombre = _nombre
        ' Assigns the type field directly, so the horizontal axis temporal flag and format are not
        ' updated the way the TipoDeSeries setter would update them.
        nTipoSeries = eseTipo
    End Sub
    Sub New(ByVal _nombre As String, ByVal Temporal As funDeclara.ITratamientoTempo)
        Me.New()
        sNombre = _nombre
        ' The time settings are copied before TipoDeSeries is set because that setter builds the
        ' axis date format from the time treatment.
        Me.ClaseTemporal = Temporal
        Me.TipoDeSeries = funDeclara.Tipo_Serie.Temporal
    End Sub
    Public Function clonaClase() As clsGrafico
        ' Builds a fresh instance, so iniciaClase runs, and then overwrites it with this chart's
        ' state through copiaClase.
        Dim miClase As New clsGrafico
        miClase.copiaClase(Me)
        Return miClase
    End Function
    Public Sub copiaClase(ByVal oClaseOri As clsGrafico)

        sNombre = oClaseOri.sNombre
        numID = oClaseOri.numID
        ' The series type is copied before the series loop below because AddSerie rejects series
        ' whose type differs from it.
        nTipoSeries = oClaseOri.nTipoSeries
        picMapa = oClaseOri.picMapa
        nOrden = oClaseOri.nOrden
        bHeCambiado = oClaseOri.bHeCambiado
        bToyBorrao = oClaseOri.bToyBorrao
        bVisible = oClaseOri.bVisible
        miRectReal = oClaseOri.miRectReal
        nAlto = oClaseOri.nAlto
        nAncho = oClaseOri.nAncho
        _fechaInicio = oClaseOri._fechaInicio
        _fechaFinal = oClaseOri._fechaFinal
        oTratamientoTemp = oClaseOri.oTratamientoTemp
        numInter = oClaseOri.numInter
        _formatoFecha = oClaseOri._formatoFecha

        ' Each series is cloned and passed through AddSerie, which renumbers IDE from 1 and widens
        ' this chart's current axes.
        misSeries = New ArrayList
        Dim miSerie As clsRepresentaSerie
        For Each miSerie In oClaseOri.misSeries
            Me.AddSerie(miSerie.clonaClase)
        Next
        ' The active number is copied raw after the loop, which overrides whatever series AddSerie
        ' chose as active.
        nSerieAct = oClaseOri.nSerieAct
        _tituloGrafico = oClaseOri._tituloGrafico
        ' The axes are replaced with clones of the source axes after the series were added, so the
        ' final ranges are the source's ranges and not those widened during the loop. The title,
        ' frame and notes window above and below are assigned as they are rather than cloned.
        oEjeX = oClaseOri.oEjeX.clonaClase
        oEjeY = oClaseOri.oEjeY.clonaClase
        oEjeY_2 = oClaseOri.oEjeY_2.clonaClase
        marcoGrafica = oClaseOri.marcoGrafica
        bordeSuperior = oClaseOri.bordeSuperior
        bordeInferior = oClaseOri.bordeInferior
        bordeIzquierdo = oClaseOri.bordeIzquierdo
        bordeDerecho = oClaseOri.bordeDerecho
        sEsasNotas = oClaseOri.sEsasNotas
        sTituNotas = oClaseOri.sTituNotas
        recPosiNotas = oClaseOri.recPosiNotas
    End Sub
    Public Event actualizaLienzo As funGene.funDeclara.IDibujable.actualizaLienzoEventHandler Implements funGene.funDeclara.IDibujable.actualizaLienzo
    Public Event dibujaLienzo As funGene.funDeclara.IDibujable.dibujaLienzoEventHandler Implements funGene.funDeclara.IDibujable.dibujaLienzo
    Public Event refrescaLienzo As funGene.funDeclara.IDibujable.refrescaLienzoEventHandler Implements funGene.funDeclara.IDibujable.refrescaLienzo

    Public Function AddSerie(ByVal esaSerie As clsRepresentaSerie) As Boolean
        Dim bAnota As Boolean = False
        ' Accepts the series only when its data type equals the chart's series type. Otherwise it
        ' returns False and leaves the list and axes unchanged.
        If Me.TipoDeSeries = esaSerie.SerieDatos.TipoSerie Then
            ' IDE is the new 1-based position. With 2 series already in the list, the new one gets
            ' 3.
            esaSerie.IDE = misSeries.Count + 1
            misSeries.Add(esaSerie)
            reValMaxMin(esaSerie)
            ' When no series is active yet, the first accepted series becomes the active one.
            If Me.nSerieAct = 0 And Me.Count > 0 Then
                serieActiva = esaSerie
            End If
            bAnota = True
        End If
        Return bAnota
    End Function

    Public Function AddSerie(ByVal esaSerie As clsSerieDatos, ByVal eseTipo As funDeclara.Tipo_Representacion, ByVal miColor As System.Drawing.Color, ByVal nGrosor As Byte, ByVal bVisible As Boolean, Optional ByVal numEjeY As Byte = 1) As Boolean
        Dim miSerie1 As New clsRepresentaSerie(esaSerie, eseTipo, miColor, nGrosor, bVisible)
        ' Any axis number other than 2 is stored as 1, so only an explicit 2 selects the secondary
        ' vertical axis.
        miSerie1.EjeVertical = CByte(If(numEjeY = 2, 2, 1)) 'numero de eje Y que usa (1, el habitual; 2, el secundario)
        Return AddSerie(miSerie1)
    End Function

    Public Function Remove(ByVal esaSerie As clsRepresentaSerie) As Boolean
        Try
            If misSeries.Count > 0 And Not (esaSerie Is Nothing) Then
                ' The position is read before removal because ajustaSerieActiva needs the old
                ' index. A series not in the list gives -1, and no adjustment is made.
                Dim lugar As Integer = misSeries.IndexOf(esaSerie)
                misSeries.Remove(esaSerie)
                If lugar >= 0 Then ajustaSerieActiva(lugar)
                ' Ranges are rebuilt from all remaining series, because a removed series may have
                ' held an extreme. This branch returns True whenever the list is non-empty and the
                ' argument is not Nothing.
                reValMaxMinTotal()
                Remove = True
                Exit Function
            End If
        Catch e As Exception
            'no hace nada REMOVE
        End Try
        Return False
    End Function
    Public Function Remove(ByVal Index As Integer) As Boolean
        Try
            ' An out-of-range index, or an empty list, returns False. Any exception inside is
            ' swallowed and also gives False.
            If misSeries.Count > 0 AndAlso Index >= 0 And Index < misSeries.Count Then
                misSeries.RemoveAt(Index)
                ajustaSerieActiva(Index)
                reValMaxMinTotal()
                Remove = True
                Exit Function
            End If
        Catch e As Exception
            'no hace nada REMOVE
        End Try
        Return False
    End Function
    Public Function RemoveAll() As Boolean
        Try
            misSeries.Clear()
            nSerieAct = 0
            ' With no series left, the rebuild leaves every axis minimum at Single.MaxValue and
            ' every maximum at Single.MinValue.
            reValMaxMinTotal()
            RemoveAll = True
        Catch e As Exception
            'no hace nada REMOVE
            Return False
        End Try
    End Function
    Private Sub ajustaSerieActiva(ByVal nQuitada As Integer)
        ' nQuitada is the 0-based position of the series taken out of the list.
        Dim nAct As Integer = nSerieAct
        ' Only a removal before the active series moves it down one place. For example, with
        ' active 3 and position 0 removed, active becomes 2. Removing the active series itself
        ' (position 2) keeps 3, so the next series takes over, or the count is used if 3 is now
        ' past the end.
        If nQuitada < nAct - 1 Then nAct = nAct - 1
        NumeroSerieActiva = If(nAct > misSeries.Count, misSeries.Count, nAct)
    End Sub
    Public Function cambiaCapa(ByVal nOri As Integer, ByVal nDes As Integer) As Boolean
        Dim miSerie1 As clsRepresentaSerie
        ' Moves the series at 0-based position nOri to nDes and shifts the series between them by
        ' one place. For example, nOri=1 and nDes=3 gives items 2,3 moving to 1,2 and the old item
        ' 1 landing at 3. Each shifted item, and the moved one, is replaced by a clone, so outside
        ' references no longer point to list members.
        Dim miSerieCopia As clsRepresentaSerie = CType(misSeries(nOri), clsRepresentaSerie).clonaClase 'copio la serie
        Dim i As Integer

        If nDes > nOri Then
            For i = nOri To nDes - 1
                miSerie1 = CType(misSeries(i + 1), clsRepresentaSerie).clonaClase
                misSeries.Item(i) = miSerie1
            Next
        Else
            For i = nOri To nDes + 1 Step -1
                miSerie1 = CType(misSeries(i - 1), clsRepresentaSerie).clonaClase
                misSeries.Item(i) = miSerie1
            Next
        End If
        misSeries.Item(nDes) = miSerieCopia
        ' The active series follows the move. If the moved series was active, it goes to nDes.
        ' Otherwise active positions inside the shifted range step by one: active 2 becomes 1 in
        ' the example above. With no active series, nAct is -1, neither range test matches, and
        ' the result is 0 again.
        Dim nAct As Integer = nSerieAct - 1
        If nAct = nOri Then
            nAct = nDes
        ElseIf nDes > nOri And nAct > nOri And nAct <= nDes Then
            nAct = nAct - 1
        ElseIf nDes < nOri And nAct >= nDes And nAct < nOri Then
            nAct = nAct + 1
        End If
        NumeroSerieActiva = nAct + 1
        ' IDE values are rewritten to match the new order.
        reNumeraIDE()
        Return True
    End Function
    Public Sub borraLienzo()
        ' Replaces the canvas contents with an empty bitmap of the same size, filled with the
        ' control's back colour.
        Dim miGraf As New Bitmap(Lienzo.Width, Lienzo.Height)
        Dim losg As Graphics = funGDI.funGDI.preparaLienzo(miGraf, False)
        losg.Clear(Lienzo.BackColor)
        funGDI.funGDI.cierraLienzo(Lienzo, miGraf, False)
    End Sub
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As System.Drawing.RectangleF _
    Implements funGene.funDeclara.IDibujable.dibuja
        'el G es para pintar externo
        Try
            Dim miAreaTot As New Rectangle(0, 0, Lienzo.Width, Lienzo.Height)
            Dim miAreaDibu As RectangleF
            ' Fits the requested size into the PictureBox rectangle through
            ' funGDI.ajustaAreaLienzo, and the fitted rectangle is returned so the caller knows
            ' where the chart went.
            miAreaDibu = funGDI.funGDI.ajustaAreaLienzo(miAreaTot, New RectangleF(0, 0, nAncho, nAlto), 10)
            G.Clear(Lienzo.BackColor)
            ' Draws onto the caller's Graphics. If anything throws, Nothing is returned, which for
            ' a RectangleF is the all-zero rectangle.
            Me.dibujarClase(G, miAreaDibu, True, Color.PaleGreen.ToArgb, 1)
            Return miAreaDibu
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function dibuja(Optional ByVal bRedibuja As Boolean = True) As Boolean Implements funGene.funDeclara.IDibujable.dibuja
        'esta es plana gdi sin nada de objetos abstractos. el antiguo grafico
        Dim miGraf As New Bitmap(Lienzo.Width, Lienzo.Height)

        ' Draws into a local bitmap the size of the PictureBox and then hands it to
        ' funGDI.cierraLienzo, so the visible control is updated in one step.
        Dim losg As Graphics = funGDI.funGDI.preparaLienzo(miGraf, False)
        losg.Clear(Lienzo.BackColor)
        Dim miAreaDibu As New RectangleF(0, 0, Lienzo.Width, Lienzo.Height)
        'dibujo lienzo
        'dibujo los datos, la gestion es interna, sobre el BMP local
        'la precision es un tema con las coordenadas: es enteros y por tanto los pixels son enormes. ejemplo rectangulos d 10x10
        Me.dibujarClase(losg, miAreaDibu, bRedibuja, Color.PaleGreen.ToArgb, 0)
        funGDI.funGDI.cierraLienzo(Lienzo, miGraf, True)
    End Function
    'rutinas de pintar serie----------------------------------------------------------------------------
    'SERIE BARRAS----------------------------------------------------------------------------
    Private Sub dibujaSerieBarras(ByVal G As Graphics, ByVal miAreaDibu As RectangleF _
    , ByVal miSerie As clsRepresentaSerie, ByVal Offset As Integer, ByVal bDobleDir As Boolean, ByVal nMax As Single, ByVal nMin As Single, ByVal bEscaLog As Boolean)
        Dim miAlfil As Pen = New Pen(miSerie.miColor, 1)
        Dim miBrocha As Brush = New SolidBrush(miSerie.miColor)
        Dim nPos0Del_Y As Single, nPos1 As Single, nGrosisimo As Single, nSepa As Single
        Dim Y As Single, yi As Single, nPos0 As Single, valY As Single, nTrahA As Single, nPos1Y As Single
        ' A logarithmic horizontal axis cannot hold bars, so the series is drawn as lines instead,
        ' and the pen and brush are released before leaving.
        If oEjeX.EscalaLogaritmica Then
            dibujaSerieLineas(G, miAreaDibu, miSerie, nMax, nMin, bEscaLog)
            miAlfil.Dispose()
            miBrocha.Dispose()
            Exit Sub
        End If
        ' A series with fewer than two data values draws no bars.
        If miSerie.SerieDatos.NumeroDatos < 2 Then
            miAlfil.Dispose()
            miBrocha.Dispose()
            Exit Sub
        End If
        Dim miDim As Integer
        Dim valoresX() As Single, valoresY() As Single, nEnRecu As Integer
        ReDim valoresX(0)
        ReDim valoresY(0)
        'codigo para usar en graficos en el que pinta solo los datos de la pantalla
        nEnRecu = miSerie.SerieDatos.obtenerDatosVector(valoresX, valoresY)
        ' The arrays come back 1-based from obtenerDatosVector, with nEnRecu values, and the loop
        ' below starts at 1.
        Const nAncho As Double = 0.9
        Const nAnchoMin As Single = 2

        'aqui miro que tamaño de barras presento. voy a terminar permitiendo grosores diferentes
        valY = oEjeX.ValorMaxAux - oEjeX.ValorMinAux
        ' For temporal data the horizontal span is divided by 30 when monthly and by 365 when
        ' yearly, so the bar count matches the number of periods rather than the raw axis span.
        If TypeOf miSerie.SerieDatos Is clsSerieDatosTempo Then
            With DirectCast(miSerie.SerieDatos, clsSerieDatosTempo)
                'hay que ver si es compleja la temporal
                Select Case .TratamientoTemporal
                    Case funDeclara.Tratamiento_Temporal.mensual
                        valY = valY / 30
                    Case funDeclara.Tratamiento_Temporal.anual
                        valY = valY / 365
                End Select
            End With
        End If
        ' Widest bar is 90% of one unit's pixel width. For example, a 600 px wide area over a span
        ' of 30 gives 600/30*0.9 = 18 px.
        nGrosisimo = miAreaDibu.Width / valY * nAncho
        ' The bar width is the series Grosor capped at that maximum, but never under 2 px. Grosor
        ' 5 with a maximum of 18 gives 5, and Grosor 40 gives 18.
        miDim = CInt(funGene.funMates.fMax(nAnchoMin, funGene.funMates.fMin(CSng(miSerie.Grosor), nGrosisimo)))
        Dim iti As Integer
        ' Two-way bars grow from the pixel row of max(0, nMin). With nMin=-10, nMax=30, a 400 px
        ' tall area and bottom 400, the baseline is -400/40*(0+10)+400 = 300. Otherwise bars grow
        ' from the bottom edge.
        If bDobleDir Then
            valY = funMates.fMax(0.0F, nMin)
            nPos0Del_Y = Int(-miAreaDibu.Height / (nMax - nMin) * (valY - nMin) + miAreaDibu.Bottom)
        Else
            nPos0Del_Y = miAreaDibu.Bottom
        End If
        For iti = 1 To nEnRecu
            ' Points whose X or Y equals -9999 are skipped.
            If valoresY(iti) = -9999 Or valoresX(iti) = -9999 Then GoTo sigIti
            valY = valoresX(iti)
            ' Only X values that pass funMates.InterAbierto against ValorMinAux and ValorMaxAux
            ' get a bar, and the X value is mapped linearly across the area width.
            If InterAbierto(oEjeX.ValorMinAux, valY, oEjeX.ValorMaxAux) Then
                yi = valY
                nPos1 = CInt(miAreaDibu.Width / (oEjeX.ValorMaxAux - oEjeX.ValorMinAux) * (yi - oEjeX.ValorMinAux) + miAreaDibu.Left)

                If bEscaLog Then
                    ' On a log vertical scale, Y values at or below nPrecision are raised to
                    ' nPrecision so Log10 gets a positive argument.
                    yi = If(valoresY(iti) > nPrecision, valoresY(iti), nPrecision)
                    nPos1Y = CInt(-miAreaDibu.Height / (Math.Log10(nMax) - Math.Log10(nMin)) * (Math.Log10(yi) - Math.Log10(nMin)) + miAreaDibu.Bottom)
                Else
                    yi = valoresY(iti)
                    nPos1Y = CInt(-miAreaDibu.Height / (nMax - nMin) * (yi - nMin) + miAreaDibu.Bottom)
                End If

                ' Pixel Y grows downwards, so a bar is drawn only when its top lies above the area
                ' bottom.
                If nPos1Y < miAreaDibu.Bottom Then
                    nPos0 = nPos0Del_Y
                    nTrahA = funGene.funMates.fMax(nPos1Y, miAreaDibu.Top)
                    ' Bars of several series sit side by side around the X pixel. For example,
                    ' with centre 100, width 5, numSeriesBar 3 and Offset 2, the left edge is
                    ' 100-7.5+5 = 97.5.
                    nSepa = CSng(nPos1 - miDim * numSeriesBar / 2 + (Offset - 1) * miDim)
                    Y = Math.Abs(nPos0 - nTrahA)
                    ' The rectangle starts at the higher of baseline and value, so values below
                    ' the baseline hang down from it. A top above the area is clipped to Top and
                    ' the height shrinks by the same amount.
                    nTrahA = funGene.funMates.fMin(nPos0, nTrahA)
                    If nTrahA < miAreaDibu.Top Then
                        Y = Y + nTrahA - miAreaDibu.Top
                        nTrahA = miAreaDibu.Top
                    End If
                    If Y > 0 Then
                        Dim RR As RectangleF = New RectangleF(nSepa, nTrahA, miDim, Y)
                        G.FillRectangle(miBrocha, RR)
                    End If
                End If
            End If
sigIti:
        Next
        miAlfil.Dispose()
        miBrocha.Dispose()
    End Sub
    'SERIE LINEAS -----------------------------------------------------------------------------------------------
    Private Sub dibujaSerieLineas(ByVal G As Graphics, ByVal miAreaDibu As RectangleF _
    , ByVal miSerie As clsRepresentaSerie, ByVal nMax As Single, ByVal nMin As Single, ByVal bEscaLog As Boolean)
        Dim miAlfil As Pen = New Pen(miSerie.miColor, miSerie.Grosor)
        Dim yi As Single
        Dim valY As Single
        Dim i As Integer
        Dim dis_punto As Boolean, dis_lineap As Boolean, xo As Single, xoant As Single, yo As Single, yoant As Single
        Dim valoresX() As Single, valoresY() As Single, nEnRecu As Integer
        ReDim valoresX(0)
        ReDim valoresY(0)
        nEnRecu = miSerie.SerieDatos.obtenerDatosVector(valoresX, valoresY)
        ' dis_punto means a previous valid point exists to join from, and dis_lineap means that
        ' previous point lay inside the drawing area. Together they decide how each segment is
        ' clipped.
        dis_lineap = False
        dis_punto = False
        xoant = 0
        yoant = 0
        For i = 1 To nEnRecu
            ' A -9999 value breaks the line, so the next valid point starts a new piece.
            If valoresY(i) = -9999 Or valoresX(i) = -9999 Then
                dis_punto = False
            Else
                If Me.TipoDeSeries = funDeclara.Tipo_Serie.Temporal Then
                    yi = valoresX(i)
                Else
                    yi = valoresX(i)
                End If
                ' Log X mapping: with ValorMinAux 1, ValorMaxAux 1000, a 300 px width and Left 0,
                ' X=10 lands at 300/3*1 = 100 px. Values at or below nPrecision are raised to it
                ' first.
                If Me.oEjeX.EscalaLogaritmica Then
                    valY = If(yi > nPrecision, yi, nPrecision)
                    xo = CInt(miAreaDibu.Width / (Math.Log10(oEjeX.ValorMaxAux) - Math.Log10(oEjeX.ValorMinAux)) * (Math.Log10(valY) - Math.Log10(oEjeX.ValorMinAux)) + miAreaDibu.Left)
                Else
                    valY = yi
                    xo = CInt(miAreaDibu.Width / (oEjeX.ValorMaxAux - oEjeX.ValorMinAux) * (valY - oEjeX.ValorMinAux) + miAreaDibu.Left)
                End If
                If bEscaLog Then
                    valY = If(valoresY(i) > nPrecision, valoresY(i), nPrecision)
                    yo = CInt(-miAreaDibu.Height / (Math.Log10(nMax) - Math.Log10(nMin)) * (Math.Log10(valY) - Math.Log10(nMin)) + miAreaDibu.Bottom)
                Else
                    valY = valoresY(i)
                    yo = CInt(-miAreaDibu.Height / (nMax - nMin) * (valY - nMin) + miAreaDibu.Bottom)
                End If

                ' A point falling on the same pixel as the previous one is skipped entirely, and
                ' the previous point is not moved.
                If xoant <> xo Or yoant <> yo Then
                    'TIPO 3 DE JAVA Y BUENO PA TOOOOOOOOO
                    If InterCerrado(miAreaDibu.Left, xo, miAreaDibu.Right) And InterCerrado(miAreaDibu.Top, yo, miAreaDibu.Bottom) Then
                        ' Inside point: if the previous point was outside, the line starts at the
                        ' first point returned by puntoCruce instead of at the previous point. If
                        ' the previous point was inside, the two are joined directly.
                        If dis_punto Then
                            If Not dis_lineap Then
                                Dim otraLista As ArrayList = puntoCruce(xoant, yoant, xo, yo, miAreaDibu)
                                If otraLista.Count > 0 Then
                                    With CType(otraLista.Item(0), funGene.funTopo.clsPunto)
                                        xoant = CSng(.X)
                                        yoant = CSng(.Y)
                                    End With
                                    'veo pos nuevo valor
                                    G.DrawLine(miAlfil, xoant, yoant, xo, yo)
                                End If
                            Else
                                G.DrawLine(miAlfil, xoant, yoant, xo, yo)
                            End If
                        End If
                        dis_lineap = True
                    Else
                        ' Outside point after an outside point: only a pair returned by puntoCruce
                        ' is drawn. Outside point after an inside point: the line runs from the
                        ' previous point to the single returned point.
                        If dis_punto Then
                            Dim otraLista As ArrayList = puntoCruce(xoant, yoant, xo, yo, miAreaDibu)
                            If Not dis_lineap Then
                                If otraLista.Count = 2 Then
                                    G.DrawLine(miAlfil, CType(CType(otraLista.Item(0), funGene.funTopo.clsPunto), PointF), CType(CType(otraLista.Item(1), funGene.funTopo.clsPunto), PointF))
                                End If
                            Else
                                If otraLista.Count = 1 Then 'o sea que salio el punto ant
                                    With CType(otraLista.Item(0), funGene.funTopo.clsPunto)
                                        G.DrawLine(miAlfil, xoant, yoant, CSng(.X), CSng(.Y))
                                    End With
                                End If
                            End If
                            dis_lineap = False
                        End If
                    End If
                    ' Every drawn or skipped-as-outside point becomes the previous point, so
                    ' clipping always works on consecutive distinct pixels.
                    xoant = xo
                    yoant = yo
                    dis_punto = True
                End If
            End If
        Next
        miAlfil.Dispose()
    End Sub
    Private Sub dibujaSeriePuntos(ByVal G As Graphics, ByVal miAreaDibu As RectangleF _
    , ByVal miSerie As clsRepresentaSerie, ByVal nMax As Single, ByVal nMin As Single, ByVal bEscaLog As Boolean)
        Dim yi As Single
        Dim flechi As funGDI.funDeclara.RepresentaPunto
        Dim Relleno As Brush = Nothing
        Dim miAlfil As Pen
        Dim valY As Single
        Dim i As Integer
        Dim xo As Single, xoant As Single, yo As Single, yoant As Single
        Dim valoresX() As Single, valoresY() As Single, nEnRecu As Integer
        ReDim valoresX(0)
        ReDim valoresY(0)
        nEnRecu = miSerie.SerieDatos.obtenerDatosVector(valoresX, valoresY)
        xoant = 0
        yoant = 0
        For i = 1 To nEnRecu
            ' -9999 values are skipped, and on a log horizontal axis so are X values at or below
            ' zero.
            If valoresY(i) = -9999 Or valoresX(i) = -9999 Then GoTo sigI
            If oEjeX.EscalaLogaritmica Then If valoresX(i) <= 0 Then GoTo sigI
            yi = valoresX(i)
            If Me.oEjeX.EscalaLogaritmica Then
                valY = If(yi > nPrecision, yi, nPrecision)
                xo = CInt(miAreaDibu.Width / (Math.Log10(oEjeX.ValorMaxAux) - Math.Log10(oEjeX.ValorMinAux)) * (Math.Log10(valY) - Math.Log10(oEjeX.ValorMinAux)) + miAreaDibu.Left)
            Else
                valY = yi
                xo = CInt(miAreaDibu.Width / (oEjeX.ValorMaxAux - oEjeX.ValorMinAux) * (valY - oEjeX.ValorMinAux) + miAreaDibu.Left)
            End If
            If bEscaLog Then
                valY = If(valoresY(i) > nPrecision, valoresY(i), nPrecision)
                yo = CInt(-miAreaDibu.Height / (Math.Log10(nMax) - Math.Log10(nMin)) * (Math.Log10(valY) - Math.Log10(nMin)) + miAreaDibu.Bottom)
            Else
                valY = valoresY(i)
                yo = CInt(-miAreaDibu.Height / (nMax - nMin) * (valY - nMin) + miAreaDibu.Bottom)
            End If
            ' A marker is drawn only when its pixel differs from the last drawn marker and lies
            ' inside the area. The previous position changes only when a marker is drawn.
            If xoant <> xo Or yoant <> yo Then
                If InterCerrado(miAreaDibu.Left, xo, miAreaDibu.Right) And InterCerrado(miAreaDibu.Top, yo, miAreaDibu.Bottom) Then
                    ' The marker style is chosen per data index, so each point can have its own
                    ' shape, size, outline and fill.
                    flechi = miSerie.TiposDeRepresentacion(i)
                    miAlfil = New Pen(flechi.Contorno, 1)
                    ' An empty fill colour means outline only. The pen and any brush are created
                    ' and disposed for each marker.
                    If flechi.Relleno = Color.Empty Then
                        Relleno = Nothing
                    Else
                        Relleno = New SolidBrush(flechi.Relleno)
                    End If
                    funGDI.funGDI.pintaPunto(G, xo, yo, miAlfil, Relleno, flechi.Tipo, CInt(flechi.Tam))
                    miAlfil.Dispose()
                    If Not Relleno Is Nothing Then Relleno.Dispose()
                    xoant = xo
                    yoant = yo
                End If
            End If
sigI:
        Next
    End Sub
    Public Function generaImagen(ByVal bReDibuja As Boolean, ByVal nPintaEscala As Byte) As Image
        Dim objetoNuevoPictureBox As System.Windows.Forms.PictureBox
        objetoNuevoPictureBox = New System.Windows.Forms.PictureBox
        ' Without a redraw the method copies whatever image the PictureBox already holds, so that
        ' image must already exist.
        If bReDibuja Then
            dibuja()
        End If
        Dim Bmp As New Bitmap(picMapa.Image)
        objetoNuevoPictureBox.Image = Bmp
        Return objetoNuevoPictureBox.Image
    End Function
    Public Function graficoExportar() As Boolean
        dibuja()
        ' Redraws first so the saved bitmap matches the current state, and returns the result of
        ' funMisce.grabaMap2BMP.
        Return funGene.funMisce.grabaMap2BMP(Me, 0)
    End Function
    Public Function HayDatos() As Boolean
        Dim miSerie As clsRepresentaSerie, bHayD As Boolean = False
        ' True as soon as one series has more than 5 good values. An empty list, or series with at
        ' most 5 good values, gives False.
        For Each miSerie In misSeries
            'busco si alguna hay que pinte
            If miSerie.SerieDatos.NumeroDatosBuenos > 5 Then
                bHayD = True
                Exit For
            End If
        Next
        Return bHayD
    End Function
    Public Sub reNumeraIDE()
        Dim i As Integer = 0
        Dim miSerie As clsRepresentaSerie
        For Each miSerie In misSeries
            i = i + 1
            ' IDE becomes the 1-based list position, matching the numbering used by AddSerie.
            miSerie.IDE = i
        Next
    End Sub
    Public Sub reValMaxMin(ByVal esaSerie As clsRepresentaSerie)
        ' Only widens ranges and never narrows them. A series without good data leaves the axes
        ' untouched.
        If esaSerie.SerieDatos.NumeroDatosBuenos > 0 Then
            oEjeX.ValorMax = funGene.funMates.fMax(oEjeX.ValorMax, esaSerie.X_DatoMax)
            oEjeX.ValorMin = funGene.funMates.fMin(oEjeX.ValorMin, esaSerie.X_DatoMin)

            ' EjeVertical 1 feeds the main vertical axis, and any other value feeds the secondary
            ' one. The horizontal axis always takes the series X range.
            If esaSerie.EjeVertical = 1 Then
                oEjeY.ValorMax = funGene.funMates.fMax(oEjeY.ValorMax, esaSerie.Y_DatoMax)
                oEjeY.ValorMin = funGene.funMates.fMin(oEjeY.ValorMin, esaSerie.Y_DatoMin)
            Else
                oEjeY_2.ValorMax = funGene.funMates.fMax(oEjeY_2.ValorMax, esaSerie.Y_DatoMax)
                oEjeY_2.ValorMin = funGene.funMates.fMin(oEjeY_2.ValorMin, esaSerie.Y_DatoMin)
            End If
        End If
    End Sub
    Public Sub reValMaxMinTotal(Optional ByVal bTodas As Boolean = True)
        Dim miSerie As clsRepresentaSerie
        ' Minima start at Single.MaxValue and maxima at Single.MinValue, so the first series fixes
        ' the range. A series minimum of 5 replaces MaxValue with 5.
        oEjeX.ValorMin = Single.MaxValue
        oEjeX.ValorMax = Single.MinValue
        oEjeY.ValorMin = Single.MaxValue
        oEjeY.ValorMax = Single.MinValue
        oEjeY_2.ValorMin = Single.MaxValue
        oEjeY_2.ValorMax = Single.MinValue

        For Each miSerie In misSeries
            ' bTodas=False rebuilds the ranges from visible series only.
            If bTodas Or miSerie.Visible Then
                reValMaxMin(miSerie)
            End If
        Next
    End Sub
    Public Function punto2Texto(ByVal e As System.Windows.Forms.MouseEventArgs) As String
        Dim X As Single, Y As Single
        Dim puntoPresentacionX As String = ""
        ' Returns "X - Y" only when the bHayDatos flag is set, the stored area covers more than
        ' 100 square pixels and the mouse lies inside it. Otherwise it returns an empty string.
        If bHayDatos And miAreaDibu.Width * miAreaDibu.Height > 100 _
        AndAlso funGene.funMates.InterCerrado(miAreaDibu.Left, CSng(e.X), miAreaDibu.Right) _
        AndAlso funGene.funMates.InterCerrado(miAreaDibu.Top, CSng(e.Y), miAreaDibu.Bottom) Then
            X = EjeX.Valor(e.X) 'para simplificar la ecuación
            puntoPresentacionX = EjeX.Valor2String(X)
            ' The vertical value is always read through the main vertical axis, even for series
            ' plotted on the secondary one.
            Y = EjeY.Valor(e.Y)
            puntoPresentacionX = puntoPresentacionX & " - " & EjeY.Valor2String(Y)
        End If
        Return puntoPresentacionX
    End Function
    Public Function puntoX2Texto(ByVal e As System.Windows.Forms.MouseEventArgs) As String
        Dim X As Single
        Dim puntoPresentacionX As String = ""
        ' Same guard as punto2Texto, but only the horizontal value is returned.
        If bHayDatos And miAreaDibu.Width * miAreaDibu.Height > 100 _
        AndAlso funGene.funMates.InterCerrado(miAreaDibu.Left, CSng(e.X), miAreaDibu.Right) _
        AndAlso funGene.funMates.InterCerrado(miAreaDibu.Top, CSng(e.Y), miAreaDibu.Bottom) Then
            X = EjeX.Valor(e.X) 'para simplificar la ecuación
            puntoPresentacionX = EjeX.Valor2String(X)
        End If
        Return puntoPresentacionX
    End Function

    Public Function puntoY2Texto(ByVal e As System.Windows.Forms.MouseEventArgs) As String
        Dim Y As Single
        Dim puntoPresentacionY As String = ""
        ' Same guard as punto2Texto, but only the main vertical axis value is returned.
        If bHayDatos And miAreaDibu.Width * miAreaDibu.Height > 100 _
        AndAlso funGene.funMates.InterCerrado(miAreaDibu.Left, CSng(e.X), miAreaDibu.Right) _
        AndAlso funGene.funMates.InterCerrado(miAreaDibu.Top, CSng(e.Y), miAreaDibu.Bottom) Then
            Y = EjeY.Valor(e.Y)
            puntoPresentacionY = EjeY.Valor2String(Y)
        End If
        Return puntoPresentacionY
    End Function
End Class
