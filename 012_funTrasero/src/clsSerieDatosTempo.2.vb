' Holds a time series of single-precision values on a regular calendar grid, where slot n of the
' 1-based valores array belongs to the date FechaInicio plus (n-1) times Intervalo periods of
' TratamientoTemporal. The two Index overloads convert between dates and slots, and every read and
' write below relies on them. Writes go through valor, insertarDatos or insertarDatosVector, which
' grow the array with null-marker slots and keep numDatos, numDatosOK and the running extremes in
' step. Readers take counts, date ranges or resampled vectors, and regrouping at other resolutions
' is handed to valoresExpande, valoresAgrupar and valoresSeparar. ficheroEscribe saves the series
' as a line-based text file.
Option Explicit On
Option Strict Off

Imports funGene
Imports funDeclara
Imports System.Windows.Forms
Imports System.Math
Imports funGDI
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports braraZo

<Serializable()>
Public Class clsSerieDatosTempo
Inherits clsSerieDatos
Implements ITratamientoTempo

    ''' <summary>
    ''' Date of slot 1; Index measures every slot date from here, so changing it shifts the meaning
    ''' of all stored values.
    ''' </summary>
    Private _fechaInicio As DateTime
    Private _formatoFecha As String
    Private nTratamiento As Tratamiento_Temporal
    ''' <summary>
    ''' Number of TratamientoTemporal periods covered by one slot; Index divides by it, and the
    ''' constructors write it directly without the 1 to 30 clamp of the Intervalo property.
    ''' </summary>
    Private nIntervalo As Integer

#Region "implements ITratamientoTempo"

    Property FechaFinal() As Date Implements ITratamientoTempo.FechaFinal
        Get
            Dim fec_Fin As DateTime

            ' Takes the date of the last slot (of slot 1 when the series is empty) and rounds it
            ' with the False flag, the same flag obtenerDatosVector uses for end dates; the setter
            ' ignores its value because the end is derived from numDatos.
            fec_Fin = Index(fMax(1, numDatos))
            FechaFinal = redondeaFecha(fec_Fin, TratamientoTemporal, False)

        End Get
        Set(ByVal value As Date)

        End Set
    End Property

    Property FechaInicio() As Date Implements ITratamientoTempo.FechaInicio
        Get
            FechaInicio = _fechaInicio
        End Get
        Set(ByVal value As Date)
            ' A value that fails the InterCerrado check against the two bounds is dropped without
            ' an error, so the previous start stays in force.
            If InterCerrado(#1/1/1900#, value, #1/1/2100#) Then _
            _fechaInicio = value
        End Set
    End Property

    Property FormatoFecha() As String Implements ITratamientoTempo.FormatoFecha
        Get
            FormatoFecha = _formatoFecha
        End Get
        Set(ByVal value As String)
            ' The pattern is accepted only if Now, formatted with it, parses back through CDate;
            ' any exception leaves the old format in place.
            Try
                Dim dfecha As Date
                dfecha = CDate(Format(Now, value))
                _formatoFecha = value
            Catch ex As Exception
            End Try
        End Set
    End Property

    Property Intervalo() As Integer Implements ITratamientoTempo.Intervalo
        Get
            Intervalo = nIntervalo
        End Get
        Set(ByVal value As Integer)
            ' Clamps to 1 through 30, so 0 becomes 1 and 45 becomes 30.
            nIntervalo = fMax(1, fMin(value, 30))
        End Set
    End Property

    Property TratamientoTemporal() As Tratamiento_Temporal Implements ITratamientoTempo.TratamientoTemporal
        Get
            TratamientoTemporal = nTratamiento
        End Get
        Set(ByVal value As Tratamiento_Temporal)
            nTratamiento = value
        End Set
    End Property

    Public Function fechaUltimoDato() As Date Implements ITratamientoTempo.fechaUltimoDato
        fechaUltimoDato = funTrasero.fechaUltimoDato(Me)
    End Function

#End Region

    Private nTipoSerieTemporal As Tipo_Serie_Temporal
    Private sUnidades As String
    Private nTipoValor As Integer
    Public Property TipoSerieTemporal() As Tipo_Serie_Temporal
        Get
            TipoSerieTemporal = nTipoSerieTemporal
        End Get
        Set(ByVal value As Tipo_Serie_Temporal)
            ' Setting the series type overwrites Unidades and TipoValor with that type's defaults,
            ' so set it before either of them.
            nTipoSerieTemporal = value
            sUnidades = unidadesDefecto(nTipoSerieTemporal)
            nTipoValor = tipoValorDefecto(nTipoSerieTemporal)
        End Set
    End Property

    Public Property TipoValor() As Integer
        Get
            TipoValor = nTipoValor
        End Get
        Set(ByVal value As Integer)
            nTipoValor = value
        End Set
    End Property

    Public Property Unidades() As String
        Get
            Unidades = sUnidades
        End Get
        Set(ByVal value As String)
            sUnidades = value
        End Set
    End Property

    ''' <summary>
    ''' Values are 1-based: slot 0 is never used, and numDatos normally equals valores.Length - 1.
    ''' </summary>
    Private valores() As Single
    ''' <summary>
    ''' Marker for a missing value; it is excluded from numDatosOK and from the extremes, and the
    ''' file writer prints it as NULO.
    ''' </summary>
    Private nValNul As Single
    ''' <summary>
    ''' Running extremes that only widen as values are written; overwriting or clearing a single
    ''' value never shrinks them.
    ''' </summary>
    Private nValMin, nValMax As Single

    Default Public Property valor(nNn As Integer) As Single
        Get
            ' Any index outside 1 to Length - 1, including 0 and negatives, returns the null
            ' marker instead of raising.
            If InterCerrado(1, nNn, valores.Length - 1) Then
                valor = valores(nNn)
            Else
                valor = nValNul
            End If
        End Get
        Set(value As Single)
            ' Accepts index Length as an append: with 3 slots (Length 4) writing valor(4) grows
            ' the array by one and adds to numDatos; any larger index is ignored.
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

    Function valorPorFecha(ByVal esaFecha As DateTime) As Single
        Dim j As Integer

        ' Dates outside the stored span map to indexes that the valor getter answers with the null
        ' marker.
        j = Index(esaFecha)
        Return valor(j)

    End Function

    ReadOnly Property ValorMax() As Single
        Get
            ValorMax = nValMax
        End Get
    End Property

    ReadOnly Property ValorMin() As Single
        Get
            ValorMin = nValMin
        End Get
    End Property

    Public Property ValorNulo() As Single Implements ITratamientoTempo.ValorNulo
        Get
            ValorNulo = nValNul
        End Get
        Set(ByVal value As Single)
            nValNul = value
        End Set
    End Property

    Public Sub New()
        MyBase.New(APLI_TRASERO_NUEVASERIETEMP, Tipo_Serie.Temporal)

        iniciaClase()

    End Sub

    Public Sub New(ByVal _nombre As String, ByVal _fechaIni As Date, ByVal _fechaFin As DateTime, _
        Optional ByVal _tratamiento As Tratamiento_Temporal = Tratamiento_Temporal.mensual, Optional ByVal _inter As Integer = 1)

        Me.New()

        Dim fecF, fecI As DateTime

        fecI = fMin(_fechaIni, _fechaFin)
        fecF = fMax(_fechaIni, _fechaFin)

        Nombre = _nombre
        ' Uses the property, so a start date rejected by its range check leaves the 1950 default
        ' from iniciaClase.
        FechaInicio = fecI
        nTratamiento = _tratamiento
        nIntervalo = _inter
        FormatoFecha = funTrasero.formatoFecha(nTratamiento)

        ' Writing a null at the end date makes insertarDatos size the array to Index(end) and fill
        ' every slot with the null marker, e.g. twelve monthly slots for a one-year span with
        ' interval 1.
        insertarDatos(fecF, ValorNulo)

    End Sub

    Public Sub New(ByVal _nombre As String, ByVal _fechaIni As Date, ByVal V() As Single, _
        Optional ByVal _tratamiento As Tratamiento_Temporal = Tratamiento_Temporal.mensual, Optional ByVal _inter As Integer = 1)

        Me.New()

        Nombre = _nombre
        FechaInicio = _fechaIni
        nTratamiento = _tratamiento
        nIntervalo = _inter
        FormatoFecha = funTrasero.formatoFecha(nTratamiento)

        Dim j, taco As Integer

        taco = V.Length - 1
        j = 0
        ' Sizing valores to V's length makes insertarDatosVector take its whole-vector path,
        ' copying V(1) onward; V(0) is not used.
        ReDim valores(taco)

        insertarDatosVector(FechaInicio, V)

    End Sub

    Sub New(ByVal _nombre As String, ByVal Temporal As ITratamientoTempo)

        ' Builds an all-null series over the same period, resolution and interval as the given
        ' one.
        Me.New(_nombre, Temporal.FechaInicio, Temporal.FechaFinal, Temporal.TratamientoTemporal, Temporal.Intervalo)

    End Sub

    Public Sub New(ByVal oArchivo As clsArchivo)

        Me.New

        Dim sResultado As Byte

        sResultado = ficheroLee(oArchivo)

        'sResultado = 0 Ok
        'sResutado = 1 Errores
        'sReSUlTado = 2 cancela

        If sResultado <> 2 Then _
        iniciaClase()

    End Sub

    Overloads Sub copiaClase(ByVal oClaseOri As clsSerieDatosTempo, ByVal bClonaDatos As Boolean)

        ' The count is read before the base copy runs, so it is the source's count used to size
        ' the copied array.
        Dim taco As Integer = oClaseOri.numDatos

        copiaClase(oClaseOri)

        _fechaInicio = oClaseOri._fechaInicio
        _formatoFecha = oClaseOri._formatoFecha
        nTratamiento = oClaseOri.nTratamiento
        nIntervalo = oClaseOri.nIntervalo
        nTipoSerieTemporal = oClaseOri.nTipoSerieTemporal
        sUnidades = oClaseOri.sUnidades
        nTipoValor = oClaseOri.nTipoValor
        nValNul = oClaseOri.nValNul

        ' Without bClonaDatos only the metadata is copied and this series keeps its own values,
        ' counts and extremes.
        If bClonaDatos Then
            nValMin = oClaseOri.nValMin
            nValMax = oClaseOri.nValMax
            ReDim valores(taco)
            Dim j As Integer
            For j = 1 To taco
                valores(j) = oClaseOri.valores(j)
            Next
            numDatos = oClaseOri.numDatos
            numDatosOK = oClaseOri.numDatosOK
        End If

    End Sub

    Protected Shadows Sub iniciaClase()

        MyBase.iniciaClase()

        Nombre = APLI_TRASERO_NUEVASERIETEMP
        Descripcion = APLI_TRASERO_SERIETEMP
        TipoSerie = Tipo_Serie.Temporal

        _fechaInicio = #1/1/1950#
        _formatoFecha = funTrasero.formatoFecha(Tratamiento_Temporal.mensual)
        nTratamiento = Tratamiento_Temporal.mensual
        nIntervalo = 1
        ' Going through the property also resets units and value type, which the next two lines
        ' then overwrite.
        TipoSerieTemporal = Tipo_Serie_Temporal.Ninguna
        sUnidades = ""
        nTipoValor = 1

        ReDim valores(0)
        numDatos = 0
        numDatosOK = 0
        nValNul = -9999
        ' The extremes start inverted so the first non-null value written replaces both through
        ' fMax and fMin.
        nValMin = Single.MaxValue
        nValMax = Single.MinValue

    End Sub

    Public Shared Operator =(ByVal serie1 As clsSerieDatosTempo, ByVal serie2 As clsSerieDatosTempo) As Boolean
        ' Nothing on either side yields False, even when both are Nothing, so the <> operator then
        ' yields True.
        If serie1 Is Nothing Or serie2 Is Nothing Then Return False
        ' Compares metadata and the min/max extremes on top of the base comparison, but not the
        ' stored values slot by slot.
        Return CType(serie1, clsSerieDatos) = CType(serie2, clsSerieDatos) And _
        serie1.TipoSerieTemporal = serie2.TipoSerieTemporal And _
        serie1.TipoValor = serie2.TipoValor And _
        serie1.Unidades = serie2.Unidades And _
        serie1.ValorMin = serie2.ValorMin And _
        serie1.ValorMax = serie2.ValorMax
    End Operator

    Public Shared Operator <>(ByVal serie1 As clsSerieDatosTempo, ByVal serie2 As clsSerieDatosTempo) As Boolean
        Return Not (serie1 = serie2)
    End Operator

    Public Overloads Function copiaRestringida(ByVal otraSerie As clsSerieDatosTempo, ByVal fec_Ini As DateTime _
        , ByVal fec_Fin As DateTime, Optional ByVal nCoef As Single = 1) As Boolean

        Dim i, nH, nHi, nV, nVi As Integer

        ' This series is emptied before the overlap test, so when the ranges do not meet it ends
        ' empty and the function returns its default False.
        ReDim valores(0)
        numDatos = 0
        numDatosOK = 0
        nValMax = Single.MinValue
        nValMin = Single.MaxValue

        If fec_Ini <= otraSerie.FechaFinal And fec_Fin >= otraSerie.FechaInicio Then
            nHi = otraSerie.Index(fec_Ini)
            nVi = otraSerie.Index(fec_Fin)
            ' When the requested start falls before the other series (index 0 or less), the copy
            ' starts at the other series' own start.
            FechaInicio = If(nHi > 0, fec_Ini, otraSerie.FechaInicio)

            ' Both ends are clamped into 1 to the other series' numDatos; copying then appends
            ' from slot 1 through the valor setter, since the array was reset to length 1.
            nH = fMax(1, fMin(nHi, otraSerie.numDatos))
            nV = fMax(1, fMin(nVi, otraSerie.numDatos))
            i = 0
            For j = nH To nV
                i = i + 1
                ' Nulls are compared with this series' marker and are written as nulls, not scaled
                ' by nCoef.
                If otraSerie.valor(j) <> ValorNulo Then
                    Me.valor(i) = otraSerie.valor(j) * nCoef
                Else
                    Me.valor(i) = ValorNulo
                End If
            Next
            ' True only when neither end needed clamping, i.e. the whole requested range lay
            ' inside the other series.
            Return nHi = nH And nVi = nV
        End If

    End Function

    Public Sub multiplicarCoeficiente(ByVal nCoef As Single)

        ' A coefficient equal to the null marker is refused, leaving the series unchanged.
        If nCoef = ValorNulo Then Exit Sub

        If nCoef >= 0 Then
            nValMax = nValMax * nCoef
            nValMin = nValMin * nCoef
        Else
            Dim s As Single = nValMax
            nValMax = nValMin * nCoef
            nValMin = s * nCoef
        End If

        Dim i As Integer
        For i = 1 To numDatos
            If valores(i) <> ValorNulo Then _
            valores(i) = valores(i) * nCoef
        Next

    End Sub

    Public Overrides Function ficheroEscribe(ByVal eseArchivo As clsArchivo) As Boolean

        Dim s As String
        Dim bStatus As Boolean
        Dim bin As IO.StreamWriter = Nothing
        Dim nCursor As Cursor = Cursor.Current
        bStatus = False

        Cursor.Current = Cursors.WaitCursor
        ' Any runtime error jumps to final with bStatus still False, which shows the failure
        ' message and closes the writer.
        On Error GoTo final

        ' Paths longer than 259 characters are refused with a message and nothing is written.
        If eseArchivo.NombreCompleto.Length > 259 Then

            MessageBox.Show(APLI_GENE_ITEM_ERROR.ToUpperFirst & ". " & eseArchivo.NombreCompleto & " " & APLI_GENE_AVISO15.ToLower, APLI_GENE_AVISO33, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else

            ' An existing file is deleted first, then recreated with the system default encoding.
            If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then Kill(eseArchivo.NombreCompleto)
            bin = New IO.StreamWriter(eseArchivo.NombreCompleto, False, System.Text.Encoding.Default)
            bin.WriteLine(Nombre)

            ' Each header line holds its value padded or cut to 20 characters, then an apostrophe
            ' and a label; after the name line come 12 such lines in a fixed order.
            s = Left(X_UTM & Space(20), 20) & "' X UTM"
            bin.WriteLine(s)

            s = Left(Y_UTM & Space(20), 20) & "' Y UTM"
            bin.WriteLine(s)

            s = Left(COTA & Space(20), 20) & "' Cota"
            bin.WriteLine(s)

            s = Left(Latitud & Space(20), 20) & "' Latitud"
            bin.WriteLine(s)

            s = Left(CInt(TipoSerieTemporal) & Space(20), 20) & "' " & Me.ToString
            bin.WriteLine(s)

            s = Left(Unidades & Space(20), 20) & "' Unidades"
            bin.WriteLine(s)

            s = Left(TipoValor & Space(20), 20) & "' " & APLI_TRASERO_TIPODATO
            bin.WriteLine(s)

            s = Left(TratamientoTemporal & Space(20), 20) & "' " & APLI_TRASERO_TIPOTRATA
            bin.WriteLine(s)

            s = Left(Intervalo & Space(20), 20) & "' " & APLI_TRASERO_AGRUPA
            bin.WriteLine(s)

            ' The start date is always written as day/month/year, whatever FormatoFecha holds.
            s = Left(CStr(Format(FechaInicio, "dd/MM/yyyy")) & Space(20), 20) & "' " & APLI_TRASERO_FECHAINI
            bin.WriteLine(s)

            s = Left(NumeroDatos & Space(20), 20) & "' " & APLI_TRASERO_NUMDATOS
            bin.WriteLine(s)

            s = Left(NumeroDatosBuenos & Space(20), 20) & "' " & APLI_TRASERO_NUMDATOSOK
            bin.WriteLine(s)

            Dim j As Integer
            ' One line per slot from 1 to the end of the array, with values rounded to 3 decimals
            ' and passed through CambiaComita2.
            For j = 1 To valores.Length - 1
                If valores(j) = nValNul Then
                    s = "NULO"
                Else
                    s = CStr(Round(valores(j), 3)).CambiaComita2
                End If
                bin.WriteLine(s)
            Next

            If Observaciones.Trim <> "" Then
                bin.WriteLine("<observa>")
                bin.WriteLine(Observaciones)
                bin.WriteLine("</observa>")
            End If

            ' FIN closes the file, after the optional observations block.
            bin.WriteLine("FIN")
            bin.Close()
            bin.Dispose()

            eseArchivo.Nombre = Nombre
            eseArchivo.Descripcion = Descripcion
            eseArchivo.Filtro = Filtro
            eseArchivo.Fecha = Now()
            ' On success the stored Archivo becomes a clone of the target and HayCambios is
            ' cleared, which lets sePuedeCerrar report True.
            Archivo = eseArchivo.clonaClase
            HayCambios = False

            bStatus = True

        End If

final:

        If Not bStatus Then MessageBox.Show(APLI_GENE_AVISO32 & " " & eseArchivo.NombreArchivo() & ".", APLI_GENE_AVISO33, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        ' Runs on both the success and the error path; after a normal close the second Dispose
        ' falls into cierraEscritor's empty Catch.
        If bin IsNot Nothing Then cierraEscritor(bin)

        Cursor.Current = nCursor

        ficheroEscribe = bStatus

    End Function

    Private Shared Sub cierraEscritor(ByVal bin As IO.StreamWriter)
        Try
            bin.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Overrides Function guardar() As Boolean

    End Function

    Function Index(ByVal esaFecha As DateTime) As Integer

        Dim j As Integer

        ' Whole periods from the start, shifted and divided by the interval: with interval 3,
        ' three periods after the start give (3 + 3) \ 3 = 2 and two periods give 1; any date
        ' before the start gives 0 or less.
        j = DateDiff(intervaloFecha(nTratamiento), _fechaInicio, esaFecha)
        Index = (j + nIntervalo) \ nIntervalo

    End Function

    Function Index(ByVal nnn As Integer) As DateTime

        Dim aFecha As DateTime

        ' Inverse of the date overload: slot 2 with interval 3 is the start plus 3 periods.
        aFecha = DateAdd(intervaloFecha(nTratamiento), (nnn - 1) * nIntervalo, _fechaInicio)
        Index = aFecha

    End Function

    Public Overloads Function iniSerie(ByVal nDim As Integer, ByVal nValor As Single) As Boolean

        Dim j As Integer

        Try

            nValMax = Single.MinValue
            nValMin = Single.MaxValue
            numDatos = 0
            numDatosOK = 0

            ' The size is clamped into 0 to 1000000 before allocating.
            nDim = fMax(0, fMin(nDim, 1000000))

            ReDim valores(nDim)
            ' A new array is already all zeros, so filling is skipped for 0.
            If nValor <> 0 Then
                For j = 1 To nDim
                    valores(j) = nValor
                Next
            End If
            numDatos = nDim
            ' With a non-null fill all slots count as good and both extremes equal it: 5 slots of
            ' 2 give numDatosOK 5 and min = max = 2.
            If nValor <> nValNul Then
                nValMax = nValor
                nValMin = nValor
                numDatosOK = nDim
            End If

            iniSerie = True

        Catch ex As Exception
            iniSerie = False
        End Try

    End Function

    Function insertarDatos(ByVal F As DateTime, ByVal valor As Single) As Boolean

        Dim j, N As Integer

        insertarDatos = False

        ' Dates before the start give an index below 1; the call then returns False and stores
        ' nothing.
        j = Index(F)
        If j >= 1 Then
            ' numDatos is resynced from the array length before it is compared with the target
            ' slot.
            numDatos = valores.Length - 1
            If j > numDatos Then
                ' Extending past the end fills the gap with nulls: with 3 slots, inserting at slot
                ' 6 nulls slots 4 and 5.
                ReDim Preserve valores(j)
                For N = numDatos + 1 To j - 1
                    valores(N) = ValorNulo
                Next
            Else
                If valores(j) <> ValorNulo Then numDatosOK -= 1
            End If
            valores(j) = valor
            numDatos = valores.Length - 1
            If valor <> ValorNulo Then
                nValMax = fMax(valor, nValMax)
                nValMin = fMin(valor, nValMin)
                numDatosOK += 1
            End If

            insertarDatos = True
        End If

    End Function

    Function insertarDatosVector(ByVal V() As Single) As Boolean

        Dim nH, j, nn As Integer

        nH = V.Length - 1

        ' Replaces the whole array with a copy of V and rebuilds the good count and extremes from
        ' scratch; V(0) is ignored.
        ReDim valores(nH)
        nValMax = Single.MinValue
        nValMin = Single.MaxValue

        For j = 1 To nH
            valores(j) = V(j)
            If valores(j) <> ValorNulo Then
                nValMax = fMax(valores(j), nValMax)
                nValMin = fMin(valores(j), nValMin)
                nn += 1
            End If
        Next

        numDatos = nH
        numDatosOK = nn

        Return True

    End Function

    Function insertarDatosVector(ByVal F As DateTime, ByVal V() As Single) As Boolean

        Dim nH, j, i As Integer
        Dim fecInicio As DateTime
        Dim aV() As Single

        nH = V.Length - 1
        insertarDatosVector = False
        i = 0
        ' Same start and same length mean V covers the series exactly, so it replaces it
        ' wholesale.
        If F = FechaInicio And V.Length = valores.Length Then
            Return insertarDatosVector(V)
        ElseIf F < FechaInicio Then
            'Copia toda la serie y va recursivo, copiando de nuevo como esta
            ReDim aV(numDatos)
            ' For an earlier start, the current values are saved, the slots blanked, the start
            ' moved back to F, and the saved values inserted again at the old start, where they
            ' now land on later slots; then V is inserted at F.
            For j = 1 To numDatos
                aV(j) = valores(j)
            Next
            ReDim valores(numDatos)
            For j = 1 To numDatos
                valores(j) = ValorNulo
            Next
            numDatosOK = 0
            fecInicio = FechaInicio
            FechaInicio = F
            insertarDatosVector = insertarDatosVector(fecInicio, aV)

            If insertarDatosVector Then _
            insertarDatosVector = insertarDatosVector(F, V)
        Else
            ' Otherwise each non-null V(j) goes to the date F plus (j-1) intervals; nulls in V
            ' leave the existing slot as it was, the loop stops at the first failed insert, and a
            ' V holding only nulls returns False.
            For j = 1 To nH
                If V(j) <> ValorNulo Then
                    fecInicio = DateAdd(intervaloFecha(TratamientoTemporal), (j - 1) * nIntervalo, F)
                    insertarDatosVector = insertarDatos(fecInicio, V(j))
                    If Not insertarDatosVector Then _
                    Exit For
                End If
            Next
        End If

    End Function

    Public Overrides Function limpiarDatos() As Boolean

        ReDim valores(0)
        numDatos = 0
        numDatosOK = 0
        nValMin = Single.MaxValue
        nValMax = Single.MinValue

    End Function

    ''' <summary>
    ''' The sentinel default date means no bound was given, and is replaced by the series' own start
    ''' or end.
    ''' </summary>
    Public Overloads Function obtenerNumeroDatosBuenos(Optional ByVal _fechaIni As Date = #1/1/1000#, _
        Optional ByVal _fechaFin As Date = #1/1/1000#) As Integer

        Return obtenerNumeroDatos(_fechaIni, _fechaFin, True)

    End Function

    Public Overloads Function obtenerNumeroDatosMalos(Optional ByVal _fechaIni As Date = #1/1/1000#, _
        Optional ByVal _fechaFin As Date = #1/1/1000#) As Integer

        Return obtenerNumeroDatos(_fechaIni, _fechaFin, False)

    End Function

    Private Overloads Function obtenerNumeroDatos(ByVal _fechaIni As Date, ByVal _fechaFin As Date, ByVal bLosBuenos As Boolean) As Integer

        Dim j, fi, ff As Integer
        Dim fecI, fecF As Date

        If NumeroDatos > 0 Then

            If _fechaIni = #1/1/1000# Then _fechaIni = FechaInicio
            If _fechaFin = #1/1/1000# Then _fechaFin = FechaFinal

            fecI = fMin(_fechaIni, _fechaFin)
            fecF = fMax(_fechaIni, _fechaFin)

            ' A request covering exactly the whole series is answered from the stored counts
            ' without scanning.
            If fecI = FechaInicio And fecF = FechaFinal Then
                If bLosBuenos Then
                    Return NumeroDatosBuenos
                Else
                    Return NumeroDatos - NumeroDatosBuenos
                End If
            End If

            ' Only slots inside both the request and the stored span are scanned.
            fi = Index(fecI)
            ff = Index(fecF)
            Dim fin, ini As Integer
            ini = fMax(1, fi)
            fin = fMin(ff, NumeroDatos)
            obtenerNumeroDatos = 0
            For j = ini To fin
                If bLosBuenos Then
                    If valores(j) <> ValorNulo Then _
                    obtenerNumeroDatos += 1
                Else
                    If valores(j) = ValorNulo Then _
                    obtenerNumeroDatos += 1
                End If
            Next
            If Not bLosBuenos Then
                ' When counting missing values, requested slots outside the stored span count as
                ' missing: fi = -1 adds 2 for slots -1 and 0, and ff three past numDatos adds 3.
                If fi < 1 Then obtenerNumeroDatos = obtenerNumeroDatos - (fi) + 1
                If ff > NumeroDatos Then obtenerNumeroDatos = obtenerNumeroDatos + (ff - NumeroDatos)
            End If
        Else
            obtenerNumeroDatos = 0
        End If

    End Function

    Overrides Function obtenerDatosVector(ByRef serX() As Single, ByRef serY() As Single) As Integer

        Dim j As Integer

        ReDim serX(numDatos)
        ReDim serY(numDatos)

        For j = 1 To numDatos
            ' X holds the ToTotalDays value of each slot's date, Y the raw value, nulls included.
            serX(j) = Index(j).ToTotalDays
            serY(j) = valores(j)
        Next

        obtenerDatosVector = numDatos

    End Function

    Overloads Function obtenerDatosVector() As Single()

        ' Returns a copy with the same 1-based layout, slot 0 left at zero.
        Dim aV(valores.Length - 1) As Single

        For j = 1 To valores.Length - 1
            aV(j) = valores(j)
        Next

        Return aV

    End Function

    Public Overloads Function obtenerDatosVector(ByVal _ITempo As ITratamientoTempo, _
        Optional ByVal bRedondeaFec As Boolean = False, Optional ByVal bSoloLapsoExacto As Boolean = False) As Single()

        With _ITempo
            Return obtenerDatosVector(.FechaInicio, .FechaFinal, .TratamientoTemporal, .Intervalo, bRedondeaFec, bSoloLapsoExacto)
        End With

    End Function

    Overloads Function obtenerDatosVector(ByVal _fechaIni As Date, ByVal _fechaFin As Date, _
        Optional ByVal _tratamiento As Tratamiento_Temporal = Tratamiento_Temporal.nulo, Optional ByVal _inter As Integer = 0 _
        , Optional ByVal bRedondeaFec As Boolean = False, Optional ByVal bSoloLapsoExacto As Boolean = False) As Single()

        Dim dTempo As clsSerieDatosTempo
        Dim oTratamiento As Tratamiento_Temporal

        Dim fecI, fecF As Date, nInter As Integer
        Dim indIni, indFin As Integer
        Dim j, nDat As Integer
        ' This local array shadows the valores field; the field is reached through Me.valores or
        ' through the vector overload.
        Dim valores() As Single

        fecI = fMin(_fechaIni, _fechaFin)
        fecF = fMax(_fechaIni, _fechaFin)

        ' The nulo treatment and interval 0 mean using this series' own resolution.
        oTratamiento = If(_tratamiento = Tratamiento_Temporal.nulo, TratamientoTemporal, _tratamiento)

        nInter = If(_inter = 0, Intervalo, _inter)

        ' Rounding widens the request to whole periods, the start with the True flag and the end
        ' with False.
        If bRedondeaFec Then
            fecI = redondeaFecha(fecI, oTratamiento, True)
            fecF = redondeaFecha(fecF, oTratamiento, False)
        End If

        indIni = Index(fecI)
        indFin = Index(fecF)

        ' With bSoloLapsoExacto a request reaching outside the stored span returns a one-element
        ' array (index 0 only); otherwise the dates are clipped to the span.
        If bSoloLapsoExacto Then
            'corta 
            If indIni < 1 Or indFin > Me.numDatos Then
                Return New Single(0) {}
            End If
        Else
            fecI = fMax(Me.FechaInicio, fecI)
            fecF = fMin(FechaFinal, fecF)
        End If


        ' At the series' own resolution the result is a direct slice, re-based so the first
        ' requested slot lands at index 1.
        If oTratamiento = TratamientoTemporal And nInter = Intervalo Then

            If fecI = Me.FechaInicio And fecF = Me.FechaFinal Then
                valores = obtenerDatosVector()
            Else
                indIni = Index(fecI)
                indFin = Index(fecF)
                ReDim valores(indFin - indIni + 1)
                nDat = 0
                For j = indIni To indFin
                    nDat += 1
                    valores(nDat) = Me.valores(j)
                Next
            End If

            Return valores

        End If

        'Reaplica los intervalos
        If Me.Intervalo > 1 Then
            ' A grouped series is first spread to interval 1 in a temporary series so the
            ' regrouping below works on single periods.
            valores = valoresExpande(Me)

            dTempo = New clsSerieDatosTempo(Nombre, FechaInicio, valores, TratamientoTemporal, 1)
        Else
            dTempo = clonaClase()
        End If


        ' With interval 1 at the same resolution the temporary series can again be sliced
        ' directly.
        If oTratamiento = dTempo.TratamientoTemporal And nInter = 1 Then
            'Ningun valor porque es el tratamiento temporal y el intervalo
            If fecI = dTempo.FechaInicio And fecF = dTempo.FechaFinal Then
                valores = dTempo.obtenerDatosVector()
            Else
                indIni = dTempo.Index(fecI)
                indFin = dTempo.Index(fecF)
                ReDim valores(indFin - indIni + 1)
                nDat = 0
                For j = indIni To indFin
                    nDat += 1
                    valores(nDat) = dTempo(j)
                Next
            End If


        Else
            ' The comparison of enum values chooses between grouping into the target resolution
            ' and splitting into it; both helpers receive the clipped dates and the target
            ' interval.
            If oTratamiento >= dTempo.TratamientoTemporal Then
                valores = valoresAgrupar(dTempo, fecI, fecF, oTratamiento, nInter)
            Else
                valores = valoresSeparar(dTempo, fecI, fecF, oTratamiento, nInter)
            End If
        End If

        Return valores

    End Function

    Public Overrides Function sePuedeCerrar() As Boolean

        ' A series can be closed only while no unsaved changes are pending.
        Return Not HayCambios

    End Function

    Overrides Function ToString() As String

        ' The text is the series type's enum name, also written as the label of that header line
        ' in ficheroEscribe.
        Return EnumToString(Me.TipoSerieTemporal)

    End Function

End Class
