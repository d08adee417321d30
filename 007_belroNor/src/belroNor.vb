' Defines data classes for a calculation: a results record, a named curve of PointF points, and an
' ordered list of such curves. The results record keeps most computed values as strings, and keeps
' its drawing series in Single and Byte arrays. Curves and curve lists round-trip through XML.
' SerializaXML writes child elements into an XmlTextWriter whose enclosing element the caller has
' opened, and DeSerializaXML reads them back from an XmlDocument, using the cabecera string as an
' XPath prefix; the list builds each curve's prefix as Curvas/curva_N/. The list assigns curve IDE
' values on add, removal and sorting. Cloning builds a fresh instance through the constructor, so
' its lists exist, and then calls copiaClase on it.
Imports funGene
Imports funGene.funDeclara
Imports funGene.funMatriz.leeSave
Imports funGene.funConver
Imports funGene.funCadenas
Imports funGene.funColor
Imports funGene.funFecha
Imports funGene.funDataSet
Imports funGene.funDatagrid
Imports funGene.braraZo
Imports funGene.funExtensiones
Imports System.Math
Imports System.Linq


#Region "clsResultados"
''' <summary>
''' Results tied to the clsDatosIxsavel object passed to the constructor; only GGE, XTOF, LSAL,
''' aCapaDepo and aEvolPeri hold numbers, and the rest of the values are strings.
''' </summary>
Public Class clsResultados
    Public esosDatos As clsDatosIxsavel
    Public laTarifaSel As clsTarifa
    Public sCapaDepo As String
    Public sTarifa As String
    Public sTipoDiscri As String
    Public bReactiva As Boolean
    Public sPotActiva As String
    Public sPotContra As String
    Public sPotAfactu As String
    Public sCaudal As String
    Public TABRES(,) As String
    Public TPER(,) As String
    Public sH_PREAC As String
    Public TANUAL() As String
    Public IMPUES As String
    Public ANU() As String
    Public TOTINV As String
    Public TOTANU As String
    Public TOTALCOS As String
    Public TOTALCENT As String
    Public VARCEN(,) As String
    Public nPne As String
    Public nHg As String
    Public nHm As String
    Public VELS As String
    Public ND As String
    Public PC As String
    Public nHmCalc As String
    Public VELMIN As String
    Public VELMAX As String
    Public PCExt As String
    Public nHmExt As String
    Public nHmTot As String
    Public PORCAP As String
    Public nR_4 As String
    Public PerCab_1 As String
    Public nR_3 As String
    Public nR_1 As String
    Public nTen As String
    Public nCos_2 As String
    Public nInt As String
    Public nSeccCu As String
    Public sD_E As String
    Public nPotTrans As String
    Public nSeccAl As String
    Public PerCab_2 As String
    Public RenTot As String
    Public TenCal As String
    Public IntCal As String
    Public SecCuCal As String
    Public SecAlCal As String
    Public PotTraCal As String
    Public kVar As String
    Public CAGUA As String
    Public CENER As String
    Public GENE As String
    Public XCON As String
    Public XENE As String
    Public ENE As String
    Public CLT As String
    Public TC As String
    Public SH As String
    Public PMAX As String
    Public SHSON As String
    Public PMAXSON As String

    Public GGE(,) As Single
    'Para el gráfico
    Public misPuntos As List(Of PointF)
    Public XTOF() As Single
    Public LSAL(,) As Single
    'Para permitir explicar los llenados y vaciados
    Public bPocoDepo As Boolean = False
    'Para permitir dibujar el nivel de agua del depósito en el tiempo
    Public aCapaDepo(,) As Single
    'Para permitir dibujar el nivel de agua del depósito en el tiempo
    Public aEvolPeri(,) As Byte
    Public sNula As String = "  ---   "

    ''' <summary>
    ''' The input object is stored by reference, and iniciaClase then gives the two level arrays one
    ''' element each, so code reading them after construction finds an array rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal losDatos As clsDatosIxsavel)
        esosDatos = losDatos
        iniciaClase()
    End Sub

    ''' <summary>
    ''' The copy shares the same clsDatosIxsavel instance as this object, because the constructor
    ''' only stores the reference it is given.
    ''' </summary>
    Public Function clonaClase() As clsResultados
        Dim salida = New clsResultados(esosDatos)
        salida.copiaClase(Me, True)
        Return salida
    End Function

    Public Sub copiaClase(ByVal oClaseOri As clsResultados, ByVal bClonaDatos As Boolean)
        'Varias veces porque algunas se renombran

    End Sub

    Protected Sub iniciaClase()
        'Resultados
        Try
            ' ReDim with upper bounds (0,0) creates a 1 by 1 array, so GetUpperBound on either
            ' dimension returns 0 instead of failing.
            ReDim aCapaDepo(0, 0)
            ReDim aEvolPeri(0, 0)


        Catch ex As Exception

        End Try
    End Sub
End Class
#End Region

#Region "Curva"

#Region "clsCurvaBomba"
''' <summary>
''' Named curve: a list of PointF points, a type from Tipo_Curva_Bomba, notes, and eleven extra
''' Double values in misVaris.
''' </summary>
Public Class clsCurvaBomba
    Implements IConNombreSerializable

#Region "Miembros"
    Private nIde As Integer
    Private sNombre As String
    Private elTipo As Tipo_Curva_Bomba
    Private sObserva As String
    Private misPuntos As List(Of System.Drawing.PointF)
#End Region

#Region "Tipos"
    Public Enum Tipo_Curva_Bomba As Byte
        None
        Caracteristica
        Rendimiento
    End Enum

    ''' <summary>
    ''' The order must match the enum values 0, 1 and 2, because EnumToString picks entries by
    ''' position.
    ''' </summary>
    Private Shared aTipo_Curva_Bomba() As String = New String() {"ninguna", "caracteristica", "rendimiento"}

    ''' <summary>
    ''' Values outside the three members fall back to the first entry; such values can occur because
    ''' DeSerializaXML assigns a raw byte to Tipo.
    ''' </summary>
    Public Shared Function EnumToString(ByVal eseItem As Tipo_Curva_Bomba) As String
        Select Case eseItem
            Case Tipo_Curva_Bomba.None
                Return aTipo_Curva_Bomba(0)
            Case Tipo_Curva_Bomba.Caracteristica
                Return aTipo_Curva_Bomba(1)
            Case Tipo_Curva_Bomba.Rendimiento
                Return aTipo_Curva_Bomba(2)
            Case Else
                Return aTipo_Curva_Bomba(0)
        End Select
    End Function
#End Region

#Region "Interface IConNombre"
    Public Property IDE() As Integer Implements funGene.funDeclara.IConNombre.IDE
        Get
            Return nIde
        End Get
        Set(ByVal value As Integer)
            nIde = value
        End Set
    End Property

    Public Property Nombre() As String Implements funGene.funDeclara.IConNombre.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property

    Public ReadOnly Property LosPuntos As List(Of System.Drawing.PointF)
        Get
            Return misPuntos
        End Get
    End Property

    Public Property Observaciones() As String
        Get
            Return sObserva
        End Get
        Set(ByVal value As String)
            sObserva = value
        End Set
    End Property
#End Region

#Region "Propiedades"
    Public Property Tipo As Tipo_Curva_Bomba
        Get
            Return elTipo
        End Get
        Set(ByVal value As Tipo_Curva_Bomba)
            elTipo = value
        End Set
    End Property
#End Region

#Region "Miembros"
    ''' <summary>
    ''' Eleven slots, indices 0 to 10. copiaClase copies them, but neither XML method writes or
    ''' reads them, so they do not survive a save and load.
    ''' </summary>
    Public misVaris(10) As Double
#End Region

#Region "Métodos"
    Public Sub New()
        iniciaClase()
    End Sub

    Public Function clonaClase() As clsCurvaBomba
        Dim salida As New clsCurvaBomba
        salida.copiaClase(Me, True)
        Return salida
    End Function

    ''' <summary>
    ''' Overwrites every field with the source's values. PointF is a structure, so each added point
    ''' is an independent value, and the result holds the source's points in the same order.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsCurvaBomba, ByVal bClonaDatos As Boolean)
        'Varias veces porque algunas se renombran
        nIde = oClaseOri.nIde
        sNombre = oClaseOri.sNombre
        elTipo = oClaseOri.elTipo
        sObserva = oClaseOri.sObserva
        ' Clearing first matters when the target already holds points; without it the source
        ' points would be appended after the old ones.
        misPuntos.Clear()
        Dim nI As Integer
        Dim unPunto, otroPunto As System.Drawing.PointF
        For Each otroPunto In oClaseOri.misPuntos
            unPunto = New System.Drawing.PointF
            With unPunto
                .X = otroPunto.X
                .Y = otroPunto.Y
            End With
            misPuntos.Add(unPunto)
            unPunto = Nothing
        Next
        ' Both arrays share the fixed upper bound 10, so copying index by index covers them
        ' entirely.
        For nI = 0 To misVaris.GetUpperBound(0)
            misVaris(nI) = oClaseOri.misVaris(nI)
        Next
    End Sub

    ''' <summary>
    ''' Creates the point list that add, count, copiaClase and DeSerializaXML rely on being
    ''' non-null.
    ''' </summary>
    Protected Sub iniciaClase()
        nIde = 0
        sNombre = ""
        elTipo = Tipo_Curva_Bomba.None
        sObserva = ""
        misPuntos = New List(Of System.Drawing.PointF)
    End Sub

    ''' <summary>
    ''' Appends without checking order or duplicates and always returns True; call
    ''' reordenaPuntosPorQ if the points must be ascending by X.
    ''' </summary>
    Public Function add(ByVal elPunto As System.Drawing.PointF) As Boolean
        misPuntos.Add(elPunto)
        Return True
    End Function

    Public Function count() As Integer
        Return misPuntos.Count
    End Function

    Public Function clear() As Boolean
        misPuntos.Clear()
        Return True
    End Function

    ''' <summary>
    ''' Only X is compared, so two points with the same X rank as equal whatever their Y.
    ''' </summary>
    Private Shared Function Comparar(ByVal pPunto_1 As System.Drawing.PointF, ByVal pPunto_2 As System.Drawing.PointF) As Integer
        Return pPunto_1.X.CompareTo(pPunto_2.X)
    End Function

    ''' <summary>
    ''' Sorts ascending by X, so (2,5),(1,7),(3,4) becomes (1,7),(2,5),(3,4). List.Sort is not
    ''' stable, so points that share an X may end up in either order.
    ''' </summary>
    Public Function reordenaPuntosPorQ() As Boolean
        misPuntos.Sort(AddressOf Comparar)
        Return True
    End Function

    ''' <summary>
    ''' Each element is found at cabecera plus its name, for example "Curvas/curva_1/" plus "id"
    ''' inside a list. A missing element leaves the current value unchanged. Any exception, such as
    ''' CInt on non-numeric text, returns False, and fields assigned before the failure keep their
    ''' new values.
    ''' </summary>
    Public Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean Implements IConNombreSerializable.DeSerializaXML
        Try
            Dim nodo As Xml.XmlNode
            nodo = doc.SelectSingleNode(cabecera & "id")
            If nodo IsNot Nothing Then
                IDE = CInt(nodo.InnerXml)
            End If
            nodo = doc.SelectSingleNode(cabecera & "nombre")
            If nodo IsNot Nothing Then
                Nombre = nodo.InnerText
            End If
            nodo = doc.SelectSingleNode(cabecera & "tipo")
            If nodo IsNot Nothing Then
                Tipo = CByte(nodo.InnerXml)
            End If
            Dim nLus As Integer
            Dim nI As Integer
            ' numero tells how many punto_N elements to look for, with N starting at 1 as
            ' SerializaXML writes them; if numero is absent, no points are read.
            nodo = doc.SelectSingleNode(cabecera & "Puntos/numero")
            If nodo IsNot Nothing Then
                nLus = CInt(nodo.InnerXml)
            Else
                nLus = 0
            End If
            ' Points are appended to whatever the list already holds, so only a freshly
            ' constructed curve ends up with just the stored points.
            For nI = 1 To nLus
                nodo = doc.SelectSingleNode(cabecera & "Puntos/punto_" & nI.ToString)
                ' A missing or empty punto_N is skipped, and the loop goes on with the next N.
                If nodo IsNot Nothing AndAlso nodo.InnerXml <> String.Empty Then
                    Dim aTrozos() As String = funMatriz.TrozosEnMatriz(nodo.InnerXml, " ")
                    ' A point is taken only when TrozosEnMatriz returns exactly three items; items
                    ' 1 and 2 become X and Y. Any other count is ignored without error.
                    If aTrozos.Count = 3 Then
                        Dim unPunto As New System.Drawing.PointF
                        With unPunto
                            .X = CSng(aTrozos(1).ToNumber)
                            .Y = CSng(aTrozos(2).ToNumber)
                        End With
                        misPuntos.Add(unPunto)
                        unPunto = Nothing
                    End If
                End If
            Next
            nodo = doc.SelectSingleNode(cabecera & "observaciones")
            If nodo IsNot Nothing Then
                ' Unlike nombre, which is read with InnerText, observaciones passes its InnerXml
                ' through leeCadenaXML.
                Observaciones = leeCadenaXML(nodo.InnerXml)
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Public Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean Implements IConNombreSerializable.SerializaXML
        writer.WriteElementString("id", nIde.ToString)
        writer.WriteElementString("nombre", sNombre)
        ' The comment gives a readable type name before the numeric tipo element; DeSerializaXML
        ' reads only the number.
        writer.WriteComment(EnumToString(elTipo).ToUpperFirst())
        writer.WriteElementString("tipo", CByte(elTipo).ToString)
        writer.WriteStartElement("Puntos")
        writer.WriteElementString("numero", misPuntos.Count)
        Dim nI As Integer
        For nI = 0 To misPuntos.Count - 1
            With misPuntos(nI)
                ' Each coordinate pair is written with CStr, which formats numbers using the
                ' current culture, and a single space separates X from Y. Two points give numero
                ' 2, then punto_1 and punto_2.
                writer.WriteElementString("punto_" & (nI + 1).ToString, CStr(.X) & " " & CStr(.Y))
            End With
        Next
        writer.WriteEndElement()
        writer.WriteElementString("observaciones", Observaciones)
        Return True

    End Function


#End Region

End Class
#End Region

#Region "clsListadoCurvas"
''' <summary>
''' Ordered collection of curves that assigns their IDE values.
''' </summary>
Public Class clsListadoCurvas
    Implements IConNombreSerializable

#Region "Miembros"
    Private nIde As Integer
    Private sNombre As String
    Private sObserva As String
    Private misCurvas As List(Of clsCurvaBomba)
#End Region

#Region "Métodos"
    ''' <summary>
    ''' The new curve's IDE is overwritten with the last curve's IDE plus one, or 1 when the list is
    ''' empty. With IDE values 1, 5, 2 the added curve gets 3, since only the last entry is checked,
    ''' not the largest. The object itself is stored, not a copy.
    ''' </summary>
    Public Function addCurva(ByVal laCurva As clsCurvaBomba) As Boolean
        If misCurvas.Count > 0 Then
            laCurva.IDE = misCurvas(misCurvas.Count - 1).IDE + 1
        Else
            laCurva.IDE = 1
        End If
        misCurvas.Add(laCurva)
        Return True
    End Function

    Public Function countCurvas() As Integer
        Return misCurvas.Count
    End Function

    ''' <summary>
    ''' List.Remove matches with Equals, which this class does not override, so only the same
    ''' instance is removed. Even when nothing is removed, the remaining curves are still
    ''' renumbered.
    ''' </summary>
    Public Function removeCurva(ByVal laCurva As clsCurvaBomba) As Boolean
        misCurvas.Remove(laCurva)
        Return renumeraCurvas()
    End Function

    ''' <summary>
    ''' Assigns 1 to n in the current list order, so IDE values 1, 3, 4 left after a removal become
    ''' 1, 2, 3.
    ''' </summary>
    Public Function renumeraCurvas() As Boolean
        Dim nI As Integer = 0
        Dim objCurva As clsCurvaBomba
        For Each objCurva In misCurvas
            nI += 1
            objCurva.IDE = nI
        Next
        Return True
    End Function

    ''' <summary>
    ''' Keeps the order given by the existing IDE values while making them consecutive; curves with
    ''' equal IDE may swap, since List.Sort is not stable.
    ''' </summary>
    Public Function reordenaCurvasIDE() As Boolean
        misCurvas.Sort(AddressOf compararPorIDE)
        Return renumeraCurvas()
    End Function

    Public Function reordenaCurvasNombre() As Boolean
        misCurvas.Sort(AddressOf compararPorNombre)
        Return renumeraCurvas()
    End Function

    Private Shared Function compararPorIDE(ByVal x As clsCurvaBomba, ByVal y As clsCurvaBomba) As Integer
        Return x.IDE.CompareTo(y.IDE)
    End Function

    ''' <summary>
    ''' String.CompareTo compares using the current culture.
    ''' </summary>
    Private Shared Function compararPorNombre(ByVal x As clsCurvaBomba, ByVal y As clsCurvaBomba) As Integer
        Return x.Nombre.CompareTo(y.Nombre)
    End Function

    ''' <summary>
    ''' Replaces the slot as it is: the new curve keeps its own IDE and nothing is renumbered. An
    ''' index outside 0 to count-1 throws from the List indexer.
    ''' </summary>
    Public Function sustituyeCurva(ByVal nIndex As Integer, ByVal laCurva As clsCurvaBomba) As Boolean
        misCurvas(nIndex) = laCurva
        Return True
    End Function
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' The setter keeps the caller's list itself, so later changes made through either reference
    ''' show in both. HayCurvas and the other methods need it to be non-null.
    ''' </summary>
    Public Property LasCurvas As List(Of clsCurvaBomba)
        Get
            Return misCurvas
        End Get
        Set(value As List(Of clsCurvaBomba))
            misCurvas = value
        End Set
    End Property

    Public ReadOnly Property HayCurvas As Boolean
        Get
            Return misCurvas.Count > 0
        End Get
    End Property
#End Region

#Region "Interface IConNombre"
    Public Property IDE() As Integer Implements funGene.funDeclara.IConNombre.IDE
        Get
            Return nIde
        End Get
        Set(ByVal value As Integer)
            nIde = value
        End Set
    End Property

    Public Property Nombre() As String Implements funGene.funDeclara.IConNombre.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property

    Public Property Observaciones() As String
        Get
            Return sObserva
        End Get
        Set(ByVal value As String)
            sObserva = value
        End Set
    End Property
#End Region

#Region "Métodos"
    Public Sub New()
        iniciaClase()
    End Sub

    Public Function clonaClase() As clsListadoCurvas
        Dim salida As New clsListadoCurvas
        salida.copiaClase(Me, True)
        Return salida
    End Function

    ''' <summary>
    ''' Each curve is copied through clonaClase, so source and copy share no curve objects, and the
    ''' copies keep the source's IDE values; clearing first drops the curves this instance held.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsListadoCurvas, ByVal bClonaDatos As Boolean)
        'Varias veces porque algunas se renombran
        nIde = oClaseOri.nIde
        sNombre = oClaseOri.sNombre
        sObserva = oClaseOri.sObserva
        misCurvas.Clear()
        Dim unaCurva As clsCurvaBomba
        Dim otraCurva As clsCurvaBomba
        For Each otraCurva In oClaseOri.misCurvas
            unaCurva = otraCurva.clonaClase()
            misCurvas.Add(unaCurva)
            unaCurva = Nothing
        Next
    End Sub

    Protected Sub iniciaClase()
        nIde = 0
        sNombre = ""
        sObserva = ""
        misCurvas = New List(Of clsCurvaBomba)
    End Sub

    ''' <summary>
    ''' Each curve is read under cabecera &amp; "Curvas/curva_N/" and added through addCurva, so its
    ''' stored id is replaced by numbering that continues from the list's last curve. A curve whose
    ''' own read fails is left out: in an empty list, with numero 3 and curva_2 failing, curves 1
    ''' and 3 get IDE 1 and 2.
    ''' </summary>
    Public Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean Implements IConNombreSerializable.DeSerializaXML
        Try
            Dim nodo As Xml.XmlNode
            nodo = doc.SelectSingleNode(cabecera & "id")
            If nodo IsNot Nothing Then
                IDE = CInt(nodo.InnerXml)
            End If
            nodo = doc.SelectSingleNode(cabecera & "nombre")
            If nodo IsNot Nothing Then
                Nombre = nodo.InnerText
            End If
            Dim nLus As Integer
            Dim nI As Integer
            nodo = doc.SelectSingleNode(cabecera & "Curvas/numero")
            If nodo IsNot Nothing Then
                nLus = CInt(nodo.InnerXml)
            Else
                nLus = 0
            End If
            Dim unaCurva As clsCurvaBomba
            Dim unaCabecera As String
            For nI = 1 To nLus
                unaCurva = New clsCurvaBomba
                unaCabecera = cabecera & "Curvas/curva_" & nI.ToString & "/"
                If unaCurva.DeSerializaXML(nVersion, unaCabecera, doc) Then
                    addCurva(unaCurva)
                End If
            Next
            nodo = doc.SelectSingleNode(cabecera & "observaciones")
            If nodo IsNot Nothing Then
                Observaciones = leeCadenaXML(nodo.InnerXml)
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Wraps each curve in its own curva_N element, with N from 1, inside a Curvas element that
    ''' also holds numero. These are the paths DeSerializaXML reads back, and a curve that fails to
    ''' write makes this return False at once.
    ''' </summary>
    Public Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean Implements IConNombreSerializable.SerializaXML
        writer.WriteElementString("id", nIde.ToString)
        writer.WriteElementString("nombre", sNombre)
        writer.WriteStartElement("Curvas")
        writer.WriteElementString("numero", misCurvas.Count)
        Dim nI As Integer
        Dim unaCurva As clsCurvaBomba
        For nI = 0 To misCurvas.Count - 1
            unaCurva = misCurvas(nI)
            writer.WriteStartElement("curva_" & (nI + 1).ToString)
            If Not unaCurva.SerializaXML(writer) Then
                Return False
            End If
            writer.WriteEndElement()
        Next
        writer.WriteEndElement()
        writer.WriteElementString("observaciones", Observaciones)
        Return True
    End Function
#End Region
End Class
#End Region

#End Region

#Region "Usuario de Ixsavel"

#End Region
