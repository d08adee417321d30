' Keeps one interpretation of a pumping test: the method in MODO, many public numeric parameters
' and flags, and three XY series (measured, theoretical and simulated curve) tied to a test and
' one observation point. The measured series is rebuilt from the point's measurement list whenever
' the point changes or the object is copied. Each reading's level is stored as its difference from
' the first reading's level. The theoretical and simulated series are filled from outside through
' arrays. iniciaClase must run before anything else, because the Nombre and PuntoObserva setters
' write to the series it creates.
Option Strict On
Option Explicit On

Imports funGene
Imports funGene.funDeclara
Imports funGene.funMisce
Imports funHidro
Imports funHidro.funDeclaraH
Imports funTrasero

<Serializable()> _
Public Class clsInterpreta
    Implements IConNombre_Guarda

    ''' <summary>
    ''' Test this interpretation belongs to, set by the constructor and shared, not duplicated, by
    ''' copiaClase.
    ''' </summary>
    Private _elEnsayo As clsEnsayoBombeo
    ''' <summary>
    ''' Point whose measurements feed the measured series; the constructor sets it to the test's
    ''' pumping well.
    ''' </summary>
    Private _elPunto As clsPuntoObserva

    Private numID As Integer

    Private nOrden As Integer
    Private sNombre As String

    Public nTT As Single
    Public nSS As Single
    Public nRp As Single
    Public nPc As Single
    Public nBB As Single
    Public nNN As Single
    Public nH0 As Single
    Public nINSIG As Single
    Public nBETA As Single
    Public nVCAP As Single
    Public nREF As Single
    Public nRINF As Single
    Public nBH As Single
    Public nZP As Single
    Public nLP As Single
    Public nZ As Single
    Public nDFLU As Integer
    Public nPEND As Integer
    Public nDIF As Double
    Public nR2 As Single
    Public nT2 As Single
    Public XX11 As Single
    Public YY11 As Single
    Public XX21 As Single
    Public YY21 As Single
    Public XX31 As Single
    Public YY31 As Single

    Public XX12 As Single
    Public YY12 As Single
    Public XX22 As Single
    Public YY22 As Single

    Public bSITBAR1 As Boolean
    Public bSITBAR2 As Boolean
    Public bSITBAR3 As Boolean
    Public bSITBAR4 As Boolean

    Public bPECA As Boolean
    Public bDUPUIT As Boolean
    Public bALMA As Boolean

    Public MODO As metodo_interpreta

    Public bQct As Boolean

    Public nBARRA As Byte

    Public bCAMPO As Boolean
    Public bESTRA As Boolean
    Public bAFECC As Boolean
    Public bParcial As Boolean
    Public bInclina As Boolean

    ''' <summary>
    ''' Ten flags sized by iniciaClase; copiaClase copies them one by one up to this array's upper
    ''' bound.
    ''' </summary>
    Public bFijo() As Boolean

    Public sObserva As String

    Friend bOptiIni As Boolean

    Private laSerieMedida As clsSerieDatosXY
    Private laSerieTeorica As clsSerieDatosXY
    Private laSerieCurvaSimu As clsSerieDatosXY

    Public XX_YY() As System.Drawing.PointF

    Private bHayCambios As Boolean


    Public Property HayCambios() As Boolean Implements IConNombre_Guarda.HayCambios
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property

    Public Property IDE() As Integer Implements IConNombre_Guarda.IDE
        Get
            Return numID
        End Get
        Set(ByVal value As Integer)
            numID = value
        End Set
    End Property

    Public Property Nombre() As String Implements IConNombre_Guarda.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
            ' All three series names follow the interpretation name, each with its own fixed
            ' suffix, so renaming keeps them in step.
            laSerieMedida.Nombre = sNombre & " (" & APLI_PIBE_AVISO159 & ")"
            laSerieTeorica.Nombre = sNombre & " (" & APLI_PIBE_AVISO160 & ")"
            laSerieCurvaSimu.Nombre = sNombre & " (" & APLI_PIBE_AVISO161 & ")"
        End Set
    End Property

    Public ReadOnly Property MiEnsayo() As clsEnsayoBombeo
        Get
            Return _elEnsayo
        End Get
    End Property

    Public Property ORDEN() As Integer
        Get
            Return nOrden
        End Get
        Set(ByVal value As Integer)
            nOrden = value
        End Set
    End Property
    Public Property PuntoObserva() As clsPuntoObserva
        Get
            Return _elPunto
        End Get
        Set(ByVal value As clsPuntoObserva)
            ' A new point means new measurements, so the measured series is rebuilt in minutes and
            ' the two computed series are emptied because they fitted the old data.
            _elPunto = value
            cargaSerieMedida(True)
            laSerieTeorica.limpiarDatos()
            laSerieCurvaSimu.limpiarDatos()
        End Set
    End Property
    Public ReadOnly Property SerieMedida() As clsSerieDatosXY
        Get
            Return laSerieMedida
        End Get
    End Property
    Public ReadOnly Property SerieTeorica() As clsSerieDatosXY
        Get
            Return laSerieTeorica
        End Get
    End Property
    Public ReadOnly Property SerieCurvaSimulada() As clsSerieDatosXY
        Get
            Return laSerieCurvaSimu
        End Get
    End Property
    Public Sub New(ByVal MiEnsayo As clsEnsayoBombeo)
        ' Runs first so the series exist before anything refers to them.
        Call iniciaClase()
        _elEnsayo = MiEnsayo
        ' MiEnsayo must not be Nothing, as its pumping well is read here.
        _elPunto = MiEnsayo.PozoBombeo
    End Sub
    Public Function clonaClase() As clsInterpreta
        ' The new object starts from defaults for the same test, then takes every copied field
        ' from this one.
        Dim oClase As New clsInterpreta(_elEnsayo)
        oClase.copiaClase(Me)
        Return oClase
    End Function
    Public Sub copiaClase(ByVal oClaseOri As clsInterpreta)
        ' Test and point are shared references, so the clone reads the same measurement list as
        ' the source.
        _elEnsayo = oClaseOri._elEnsayo
        _elPunto = oClaseOri._elPunto

        numID = oClaseOri.numID
        nOrden = oClaseOri.nOrden
        ' Set through the property so the clone's series names follow the copied name.
        Nombre = oClaseOri.sNombre

        nTT = oClaseOri.nTT
        nSS = oClaseOri.nSS
        nRp = oClaseOri.nRp
        nPc = oClaseOri.nPc
        nBB = oClaseOri.nBB
        nNN = oClaseOri.nNN
        nH0 = oClaseOri.nH0
        nBH = oClaseOri.nBH
        nZP = oClaseOri.nZP
        nLP = oClaseOri.nLP
        nZ = oClaseOri.nZ
        nDFLU = oClaseOri.nDFLU
        nPEND = oClaseOri.nPEND
        nDIF = oClaseOri.nDIF

        nINSIG = oClaseOri.nINSIG
        nBETA = oClaseOri.nBETA
        nVCAP = oClaseOri.nVCAP

        nREF = oClaseOri.nREF
        nRINF = oClaseOri.nRINF

        nR2 = oClaseOri.nR2
        nT2 = oClaseOri.nT2

        bSITBAR1 = oClaseOri.bSITBAR1
        bSITBAR2 = oClaseOri.bSITBAR2
        bSITBAR3 = oClaseOri.bSITBAR3
        bSITBAR4 = oClaseOri.bSITBAR4

        XX11 = oClaseOri.XX11
        YY11 = oClaseOri.YY11
        XX21 = oClaseOri.XX21
        YY21 = oClaseOri.YY21

        XX12 = oClaseOri.XX12
        YY12 = oClaseOri.YY12
        XX22 = oClaseOri.XX22
        YY22 = oClaseOri.YY22

        XX31 = oClaseOri.XX31
        YY31 = oClaseOri.YY31


        MODO = oClaseOri.MODO

        bQct = oClaseOri.bQct

        nBARRA = oClaseOri.nBARRA

        bPECA = oClaseOri.bPECA
        bDUPUIT = oClaseOri.bDUPUIT
        bALMA = oClaseOri.bALMA

        bESTRA = oClaseOri.bESTRA
        bCAMPO = oClaseOri.bCAMPO

        bAFECC = oClaseOri.bAFECC

        bParcial = oClaseOri.bParcial
        bInclina = oClaseOri.bInclina

        ' Both arrays hold ten elements from iniciaClase, so indexes 0 to 9 match.
        For n_i As Integer = 0 To UBound(bFijo, 1)
            bFijo(n_i) = oClaseOri.bFijo(n_i)
        Next

        sObserva = oClaseOri.sObserva

        ' The measured series is rebuilt in minutes from the shared point; the theoretical and
        ' simulated series are left as they are in the target.
        cargaSerieMedida(True)

        ' Copied last, so the clone reports the same pending-changes state as the source.
        HayCambios = oClaseOri.HayCambios

    End Sub
    Private Sub iniciaClase()
        numID = 0
        nOrden = 0
        sNombre = ""

        nTT = 1000
        nSS = 0.01
        nRp = 0.2
        nPc = 0
        nREF = 0.2
        nRINF = 1000
        nBB = 0
        nNN = 2
        nH0 = 100
        nBH = 25
        nZP = 0
        nLP = 0
        nZ = 0
        nDFLU = 0
        nPEND = 0
        nDIF = 10000

        nINSIG = 4
        nBETA = 1
        nVCAP = 5000

        nR2 = 100
        nT2 = 1000

        bSITBAR1 = True
        bSITBAR2 = True
        bSITBAR3 = True
        bSITBAR4 = True

        XX11 = 0
        YY11 = 100
        XX21 = 100
        YY21 = 0
        XX12 = 0
        YY12 = 0
        XX22 = 100
        YY22 = 0
        XX31 = 0
        YY31 = -100

        MODO = metodo_interpreta.Theis

        bQct = True

        nBARRA = 0

        bPECA = False
        bDUPUIT = False
        bALMA = False
        bESTRA = False
        bCAMPO = False

        bAFECC = False

        bParcial = False
        bInclina = False

        ' Upper bound 9 gives ten flags, indexes 0 to 9.
        ReDim bFijo(9)
        sObserva = ""

        bOptiIni = False

        ' Created with the name empty at this point; the Nombre setter renames them later.
        laSerieMedida = New clsSerieDatosXY With {.Nombre = sNombre & " (" & APLI_PIBE_AVISO159 & ")"}
        laSerieTeorica = New clsSerieDatosXY With {.Nombre = sNombre & " (" & APLI_PIBE_AVISO160 & ")"}
        laSerieCurvaSimu = New clsSerieDatosXY With {.Nombre = sNombre & " (" & APLI_PIBE_AVISO161 & ")"}

        ReDim XX_YY(0)
        HayCambios = False
    End Sub
    ''' <summary>
    ''' Replaces the measured series with the given arrays; the result is whatever the series'
    ''' insert call returns.
    ''' </summary>
    Public Function cargaSerieMedida(ByVal XX() As Single, ByVal YY() As Single) As Boolean
        laSerieMedida.limpiarDatos()
        Return laSerieMedida.insertarDatosVector(XX, YY, -1, -1, True)
    End Function

    Public Function cargaSerieMedida(ByVal bMinutos As Boolean) As Boolean
        laSerieMedida.limpiarDatos()

        If Not _elPunto Is Nothing Then
            If _elPunto.HayMedidas Then
                Dim Nregis As Integer

                ' Upper bound Count gives one slot more than the readings, because slot 0 holds
                ' the reference level and readings fill slots 1 to Count.
                Dim XX(_elPunto.LasMedidas.Count) As Single
                Dim yy(_elPunto.LasMedidas.Count) As Single
                Nregis = 0

                Dim unaMedi As oMedida

                For Each unaMedi In _elPunto.LasMedidas
                    ' Only the first reading sets the reference level; if its level is not
                    ' numeric, the loop stops with Nregis at 0 and the method returns False.
                    If Nregis = 0 Then
                        If Not IsNumeric(unaMedi.Nivel) Then
                            Exit For
                        End If
                        yy(0) = CSng(unaMedi.Nivel)
                    End If
                    Nregis += 1

                    If bMinutos Then
                        XX(Nregis) = unaMedi.Minu
                    Else
                        ' With bMinutos False, minutes become days; for example 2880 minutes gives
                        ' 2.
                        XX(Nregis) = unaMedi.Minu / 1440
                    End If

                    If IsNumeric(unaMedi.Nivel) Then
                        ' With a first level of 50.0 and a later one of 50.5, slot 1 gets 0 and
                        ' the later slot gets 0.5.
                        yy(Nregis) = CSng(unaMedi.Nivel) - yy(0)
                    Else
                        ' A non-numeric level after the first is kept as -9999, so its time still
                        ' holds a place in the series.
                        yy(Nregis) = -9999
                    End If
                Next

                '-- Ahora los guardo
                If Nregis > 0 Then
                    ' The upper bound becomes Nregis; the stored series includes slot 0, with time
                    ' 0 and the raw first level.
                    ReDim Preserve XX(Nregis)
                    ReDim Preserve yy(Nregis)
                    Return cargaSerieMedida(XX, yy)
                End If
            End If
        End If

        ' Reached when there is no point, the point's HayMedidas flag is off, or the first level
        ' is not numeric.
        Return False

    End Function

    Public Function cargaSerieTeorica(ByVal XX() As Single, ByVal YY() As Single) As Boolean
        laSerieTeorica.limpiarDatos()
        ' Same as the measured load except for the last argument, which is False here and True for
        ' the measured series.
        Return laSerieTeorica.insertarDatosVector(XX, YY, -1, -1, False)

    End Function

    Public Function cargaSerieCurvaSimulada(ByVal XX() As Single, ByVal YY() As Single) As Boolean
        laSerieCurvaSimu.limpiarDatos()
        Return laSerieCurvaSimu.insertarDatosVector(XX, YY, -1, -1, False)
    End Function

    Public Function guardar() As Boolean Implements IConNombre_Guarda.guardar

        ' Always reports success.
        Guardar = True
    End Function

    Public Function hayDatos() As Boolean
        ' True with at least one good value in the measured series.
        Return laSerieMedida.NumeroDatosBuenos > 0
    End Function
    Public Function hayCurva() As Boolean
        ' Needs at least six good values in the simulated curve; five or fewer count as no curve.
        Return laSerieCurvaSimu.NumeroDatosBuenos > 5
    End Function

    Public Function limpiaSeries(ByVal nOpcion As Integer) As Boolean
        ' Option 0 clears all three series, 1 only the measured one, 2 only the theoretical one
        ' and 3 only the simulated one; any other value clears nothing.
        If nOpcion = 0 Or nOpcion = 1 Then
            laSerieMedida.limpiarDatos()
        End If
        If nOpcion = 0 Or nOpcion = 2 Then
            laSerieTeorica.limpiarDatos()
        End If
        If nOpcion = 0 Or nOpcion = 3 Then
            laSerieCurvaSimu.limpiarDatos()
        End If
    End Function

    Public Function sePuedeCerrar() As Boolean Implements IConNombre_Guarda.sePuedeCerrar
        Dim bCloseOK As Boolean = False

        ' The pending-changes flag goes to confirCerrar with the message, and its answer decides
        ' whether closing may go on.
        bCloseOK = HayCambios

        Return confirCerrar(Me, bCloseOK, _
                                APLI_PIBE_AVISO81 & "." & vbCrLf & _
                                APLI_GENE_AVISO80_1)
    End Function

End Class
