' Holds one electricity tariff definition and moves it to and from XML: its voltage and power
' ranges, power and energy costs by month and period, an hourly period map and reactive-energy
' tiers. The constructor ties the tariff to its owning clsTarifas and fills in defaults through
' iniciaClase. clonaClase builds a new instance on the same owner and copies the fields with
' copiaClase. SerializaXML writes the fields as child elements into an already open writer, and
' DeSerializaXML reads them back with XPath under a prefix the caller supplies. Arrays are sized
' one past their last index and used from index 1, so the copy and load code never fills slot 0.
Imports System.Xml
Imports funGene.funMath
Imports funGene.funCadenas
Imports FunGene.funDeclara
Public Class clsTarifa
    Implements funGene.funDeclara.IConNombreSerializable 'arbol

    'Variables que forman la definición


    Private miGrupo As clsTarifas

    Private nIde As Integer

    Private sNombre As String
    Public ReadOnly Property AltaTension As Boolean
        Get
            ' Only a minimum connection point of 2 counts as high voltage; 0 and 1 both give
            ' False.
            Return nTensionMin > 1
        End Get
    End Property
    Public nTensionMin As Integer 'Punto de conexion. 0-> baja, 1-> media, 2 -> alta
    Public nTensionMax As Integer
    Public nPotenciaMin As Integer
    Public nPotenciaMax As Integer
    Public numPer As Byte 'Número de periodos
    Public bPotPorPer As Boolean 'Tienen distintos costes en potencia por períodos
    Public bReactiva As Boolean 'Tienen reactiva
    Public nPorcen As Integer 'Porcentaje del coste antiguo
    Public bFestivos As Boolean 'Festivos por separado
    Public bEstacion As Boolean 'Diferentes estaciones
    ''' <summary>
    ''' The first index is the month 1..12 and the second the period 1..6; only columns 1..numPer
    ''' are copied, loaded or written.
    ''' </summary>
    Public aCostPot(,) As Double 'Coste para cada punto tarifario en €/kW/año
    '***Hay un punto, ya que un punto es tarifario es 0 €,
    'ya que ese punto es el que paga el peaje de acceso***
    Public aCostEne(,) As Double 'Coste para cada punto tarifario en €/kWh
    Public aTempo() As Byte 'Para cada mes los varios puntos tarifarios
    ''' <summary>
    ''' Up to 4 rows of 24 hourly values; the row count is independent of numPer.
    ''' </summary>
    Public aPer(,) As Byte 'Punto tarifario 
    ''' <summary>
    ''' CosteReactiva keeps the last tier in array order that qualifies, so the order of the
    ''' elements decides which price wins.
    ''' </summary>
    Public aCostRea() As vDatos 'Coste tarifas reactiva (desde hasta valor)
    'Auxiliares
    Public bAux_1 As Boolean
    Public Property IDE As Integer Implements IConNombreSerializable.IDE
        Get
            Return nIde
        End Get
        Set(value As Integer)
            nIde = value
        End Set
    End Property

    Public Property Nombre As String Implements IConNombreSerializable.Nombre
        Get
            Return sNombre
        End Get
        Set(value As String)
            sNombre = value
        End Set
    End Property
    Public ReadOnly Property TuDeQuienEres As clsTarifas
        Get
            Return miGrupo
        End Get
    End Property
    ''' <summary>
    ''' The owner is set only here and read back through TuDeQuienEres.
    ''' </summary>
    Public Sub New(LasTarifas As clsTarifas)
        miGrupo = LasTarifas
        iniciaClase()
    End Sub
#Region "implementando arbol"
    Public Function clonaClase() As clsTarifa
        ' The copy starts from defaults on the same owner, then copiaClase overwrites everything
        ' except the owner.
        Dim oClase As New clsTarifa(miGrupo)
        oClase.copiaClase(Me)
        Return oClase
    End Function
#End Region
    ''' <summary>
    ''' The cost, month and period arrays are reallocated rather than shared, so the target can be
    ''' edited without touching the source arrays.
    ''' </summary>
    Public Sub copiaClase(oClaseOri As clsTarifa, Optional bClonaDatos As Boolean = True)
        nIde = oClaseOri.nIde
        sNombre = oClaseOri.sNombre
        nTensionMin = oClaseOri.nTensionMin '(punto de conexion. 0-> baja, 1-> media, 2 -> alta
        nTensionMax = oClaseOri.nTensionMax
        nPotenciaMin = oClaseOri.nPotenciaMin
        nPotenciaMax = oClaseOri.nPotenciaMax
        numPer = oClaseOri.numPer 'Número de periodos
        bPotPorPer = oClaseOri.bPotPorPer 'Tienen distintos costes en potencia por períodos
        bReactiva = oClaseOri.bReactiva 'Tienen reactiva
        nPorcen = oClaseOri.nPorcen 'Porcentaje del coste antiguo
        bFestivos = oClaseOri.bFestivos  'Festivos por separado
        bEstacion = oClaseOri.bEstacion 'Diferentes estaciones
        'Coste
        ReDim aCostPot(12, 6)
        ReDim aCostEne(12, 6)
        ReDim aTempo(12)
        ' Only periods 1..numPer are copied, and the other cost columns stay at zero after the
        ' ReDim; with numPer 3, columns 1 to 3 of each month are copied.
        For i As Integer = 1 To 12
            For ii As Integer = 1 To numPer
                aCostPot(i, ii) = oClaseOri.aCostPot(i, ii)
                aCostEne(i, ii) = oClaseOri.aCostEne(i, ii)
            Next
            aTempo(i) = oClaseOri.aTempo(i)
        Next
        'Periodos
        ReDim aPer(4, 24)
        ' The row count comes from the source array, and the hours are fixed at 24.
        For ii As Integer = 1 To oClaseOri.aPer.GetUpperBound(0)
            For iii As Integer = 1 To 24
                aPer(ii, iii) = oClaseOri.aPer(ii, iii)
            Next
        Next
        ' The tier array takes the source's size, so a tariff loaded with 6 tiers copies all 6
        ' instead of the default 4.
        ReDim aCostRea(oClaseOri.aCostRea.GetUpperBound(0))
        For ii As Integer = 1 To oClaseOri.aCostRea.GetUpperBound(0)
            aCostRea(ii).nDesde = oClaseOri.aCostRea(ii).nDesde 'kWh/mes
            aCostRea(ii).nHasta = oClaseOri.aCostRea(ii).nHasta '%
            aCostRea(ii).nDatoS = oClaseOri.aCostRea(ii).nDatoS '€/kWh
        Next

        bAux_1 = oClaseOri.bAux_1
    End Sub
    ''' <summary>
    ''' The defaults describe a single-period tariff for connection points 0 to 1 and power 0 to 10,
    ''' with no reactive charge; each ReDim leaves its array zeroed.
    ''' </summary>
    Protected Sub iniciaClase()
        nIde = 0
        sNombre = APLI_IXSAVEL_ITEM_TARIFA

        nTensionMin = 0
        nTensionMax = 1
        nPotenciaMin = 0
        nPotenciaMax = 10
        numPer = 1
        bPotPorPer = False
        bReactiva = False
        nPorcen = 0
        bFestivos = False
        bEstacion = False
        'Coste
        ReDim aCostPot(12, 6)
        ReDim aCostEne(12, 6)
        ReDim aTempo(12)
        'Periodos
        ReDim aPer(4, 24)
        'Coste reactiva
        ReDim aCostRea(4)
        bAux_1 = False
    End Sub
    ''' <summary>
    ''' Returns 0 when bReactiva is False. Otherwise every element is scanned, slot 0 included, and
    ''' the nDatoS of the last one whose nHasta is below the argument is kept. With tiers at nHasta
    ''' 0.8 and 0.9 in that order and nCosenoPhi 0.85, only the 0.8 tier qualifies, so its price is
    ''' returned.
    ''' </summary>
    Public Function CosteReactiva(nCosenoPhi As Single) As Single
        Dim esto = 0.0F
        'En € / kVAr.h
        If bReactiva Then
            For Each oTramo In aCostRea
                If oTramo.nHasta < nCosenoPhi Then esto = oTramo.nDatoS
            Next
        End If
        Return esto
    End Function
    ''' <summary>
    ''' cabecera is put directly in front of each element name, so it must already end with the
    ''' needed path separator. Strings become numbers and booleans by implicit conversion. A value
    ''' that cannot convert throws, the catch returns False, and fields read before it keep their
    ''' new values.
    ''' </summary>
    Public Function DeSerializaXML(nVersion As Integer, cabecera As String, doc As XmlDocument) As Boolean Implements IConNombreSerializable.DeSerializaXML
        Try
            Dim xnode As XmlNode
            ' A missing element leaves the current value in place, whether that is a default or an
            ' earlier load.
            xnode = doc.SelectSingleNode(cabecera & "id")
            If xnode IsNot Nothing Then IDE = xnode.InnerXml
            xnode = doc.SelectSingleNode(cabecera & "nombre")
            ' The name uses InnerText so that escaped characters such as &amp; come back decoded;
            ' the numeric fields use InnerXml as written.
            If xnode IsNot Nothing Then Nombre = xnode.InnerText
            xnode = doc.SelectSingleNode(cabecera & "tensionMin")
            If xnode IsNot Nothing Then nTensionMin = xnode.InnerXml
            xnode = doc.SelectSingleNode(cabecera & "tensionMax")
            If xnode IsNot Nothing Then nTensionMax = xnode.InnerXml
            xnode = doc.SelectSingleNode(cabecera & "potenciaMin")
            If xnode IsNot Nothing Then nPotenciaMin = xnode.InnerXml
            xnode = doc.SelectSingleNode(cabecera & "potenciaMax")
            If xnode IsNot Nothing Then nPotenciaMax = xnode.InnerXml
            xnode = doc.SelectSingleNode(cabecera & "periodos")
            ' numPer must be set before the cost loops below, because they run from 1 to numPer.
            If xnode IsNot Nothing Then numPer = xnode.InnerXml
            xnode = doc.SelectSingleNode(cabecera & "potenciaPorPeriodos")
            If xnode IsNot Nothing Then bPotPorPer = xnode.InnerXml
            xnode = doc.SelectSingleNode(cabecera & "reactiva")
            If xnode IsNot Nothing Then bReactiva = xnode.InnerXml
            xnode = doc.SelectSingleNode(cabecera & "festivos")
            If xnode IsNot Nothing Then bFestivos = xnode.InnerXml
            xnode = doc.SelectSingleNode(cabecera & "estaciones")
            If xnode IsNot Nothing Then bEstacion = xnode.InnerXml

            'Coste
            ReDim aCostPot(12, 6)
            ' The array is cleared first, so a missing or malformed period row leaves zeros; a row
            ' is used only when devuelveElementos yields exactly 12 monthly values.
            For i As Integer = 1 To numPer
                xnode = doc.SelectSingleNode(cabecera & "costePotencia/" & "Per_" & i.ToString)
                If xnode IsNot Nothing Then
                    If xnode.InnerXml <> String.Empty Then
                        Dim nCad As String = xnode.InnerXml
                        Dim sF = devuelveElementos(nCad)
                        If sF.Count = 12 Then
                            For ii As Integer = 1 To 12
                                aCostPot(ii, i) = sF(ii - 1)
                            Next
                        End If
                    End If
                End If
            Next
            ReDim aCostEne(12, 6)
            For i As Integer = 1 To numPer
                xnode = doc.SelectSingleNode(cabecera & "costeEnergia/" & "Per_" & i.ToString)
                If xnode IsNot Nothing Then
                    If xnode.InnerXml <> String.Empty Then
                        Dim nCad As String = xnode.InnerXml
                        Dim sF = devuelveElementos(nCad)
                        If sF.Count = 12 Then
                            For ii As Integer = 1 To 12
                                aCostEne(ii, i) = sF(ii - 1)
                            Next
                        End If
                    End If
                End If
            Next
            ReDim aTempo(12)
            ' Needs exactly 12 values, one per month; otherwise aTempo stays all zero after the
            ' ReDim above.
            xnode = doc.SelectSingleNode(cabecera & "tempo")
            If xnode IsNot Nothing Then
                If xnode.InnerXml <> String.Empty Then
                    Dim nCad As String = xnode.InnerXml
                    Dim sF = devuelveElementos(nCad)
                    If sF.Count = 12 Then
                        For ii As Integer = 1 To 12
                            aTempo(ii) = sF(ii - 1)
                        Next
                    End If
                End If
            End If
            ' The hourly map is reset only when confPeriodos/numero exists; otherwise the previous
            ' aPer survives. Each row needs exactly 24 values.
            xnode = doc.SelectSingleNode(cabecera & "confPeriodos/numero")
            If xnode IsNot Nothing Then
                Dim numero = xnode.InnerXml
                ReDim aPer(4, 24)
                For i As Integer = 1 To numero
                    xnode = doc.SelectSingleNode(cabecera & "confPeriodos/" & "Per_" & i.ToString)
                    If xnode IsNot Nothing Then
                        If xnode.InnerXml <> String.Empty Then
                            Dim nCad As String = xnode.InnerXml
                            Dim sF = devuelveElementos(nCad)
                            If sF.Count = 24 Then
                                For ii As Integer = 1 To 24
                                    aPer(i, ii) = sF(ii - 1)
                                Next
                            End If
                        End If
                    End If
                Next
            End If

            ' Two costeEnergia elements are written. costeEnergia/numero only matches the second
            ' one, which holds the reactive tiers, while costeEnergia/Per_n above only matches the
            ' first.
            xnode = doc.SelectSingleNode(cabecera & "costeEnergia/numero")
            If xnode IsNot Nothing Then
                Dim numero = xnode.InnerXml
                ' ReDim to numero gives numero + 1 slots; with numero 3 the tiers land in 1..3 and
                ' slot 0 keeps its default. Rows with fewer than 3 values are skipped.
                ReDim aCostRea((numero))
                For i As Integer = 1 To numero
                    xnode = doc.SelectSingleNode(cabecera & "costeEnergia/" & "Dat_" & i.ToString)
                    If xnode IsNot Nothing Then
                        If xnode.InnerXml <> String.Empty Then
                            Dim nCad As String = xnode.InnerXml
                            Dim sF = devuelveElementos(nCad)
                            If sF.Count >= 3 Then
                                aCostRea(i).nDesde = sF(0)
                                aCostRea(i).nHasta = CSng(sF(1))
                                aCostRea(i).nDatoS = CSng(sF(2))
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Writes only child elements; the caller opens and closes the element that wraps them, and the
    ''' names must match the XPaths read in DeSerializaXML. Each array row becomes one element whose
    ''' values come from ToString, each followed by a space.
    ''' </summary>
    Public Function SerializaXML(ByRef writer As XmlTextWriter) As Boolean Implements IConNombreSerializable.SerializaXML
        writer.WriteElementString("id", nIde.ToString)
        writer.WriteElementString("nombre", sNombre)
        writer.WriteElementString("tensionMin", nTensionMin.ToString)
        writer.WriteElementString("tensionMax", nTensionMax.ToString)
        writer.WriteElementString("potenciaMin", nPotenciaMin.ToString)
        writer.WriteElementString("potenciaMax", nPotenciaMax.ToString)
        writer.WriteElementString("periodos", numPer.ToString)
        ' The booleans convert implicitly to their string form, and the reader converts them back
        ' the same way.
        writer.WriteElementString("potenciaPorPeriodos", bPotPorPer)
        writer.WriteElementString("reactiva", bReactiva)
        writer.WriteElementString("festivos", bFestivos)
        writer.WriteElementString("estaciones", bEstacion)
        writer.WriteStartElement("costePotencia")
        ' Only periods 1..numPer are written; with numPer 2, costePotencia holds Per_1 and Per_2,
        ' each with 12 monthly values.
        For ii As Integer = 1 To numPer
            Dim Cadena = ""
            For i As Integer = 1 To 12
                Cadena = Cadena & aCostPot(i, ii).ToString & " "
            Next
            writer.WriteElementString("Per_" & ii.ToString, Cadena)
        Next
        writer.WriteEndElement()
        writer.WriteStartElement("costeEnergia")
        For ii As Integer = 1 To numPer
            Dim Cadena = ""
            For i As Integer = 1 To 12
                Cadena = Cadena & aCostEne(i, ii).ToString & " "
            Next
            writer.WriteElementString("Per_" & ii.ToString, Cadena)
        Next
        writer.WriteEndElement()
        Dim cadenaT = ""
        For i As Integer = 1 To 12
            cadenaT = cadenaT & aTempo(i).ToString & " "
        Next
        writer.WriteElementString("tempo", cadenaT)
        writer.WriteStartElement("confPeriodos")
        ' The row count written is aPer's upper bound, which is 4 after iniciaClase, whatever
        ' numPer is.
        Dim num = aPer.GetUpperBound(0)
        writer.WriteElementString("numero", num.ToString)
        For ii As Integer = 1 To num
            Dim cadenaP = ""
            For i As Integer = 1 To 24
                cadenaP = cadenaP & aPer(ii, i).ToString & " "
            Next
            writer.WriteElementString("Per_" & ii.ToString, cadenaP)
        Next
        writer.WriteEndElement()
        ' This second costeEnergia holds the reactive tiers; the reader finds it by its numero and
        ' Dat_n children.
        writer.WriteStartElement("costeEnergia")
        num = aCostRea.GetUpperBound(0)
        writer.WriteElementString("numero", num.ToString)
        ' Slot 0 is not written, matching the reader, which fills tiers from 1.
        For ii As Integer = 1 To num
            ' Each tier is written as nDesde, nHasta and nDatoS separated by spaces; the reader
            ' needs at least three values per tier.
            Dim Cadena = aCostRea(ii).nDesde & " " & aCostRea(ii).nHasta & " " & aCostRea(ii).nDatoS
            writer.WriteElementString("Dat_" & ii.ToString, Cadena)
        Next
        writer.WriteEndElement()

        Return True
    End Function
End Class
