' Models the well on which slug tests are run: gravel pack and completion flags and drilling and
' casing diameters, on top of the base point class, plus an ArrayList of clsEnsayoSlug owned by
' the well. Test IDs are kept as 1 to n by list position through AddEnsayo and renumeraItems.
' Change checking, change clearing and XML reading and writing handle the well's own fields and
' then walk down into each test, with the base class's fields handled before the well's own.
Imports funGene.funExtensiones
Imports funHidro.funDeclara

<Serializable()> _
Public Class clsPozoEnsayo
	Inherits funHidro.clsPuntoDalronia

	''' <summary>
	''' Owning project; copies share the same object.
	''' </summary>
	Private _miProyecto As clsProyectoSlugTest
	Public bEngravillado As Boolean '0:No 1:Si
	Public nDiamPerMin As Single
	Public nDiamPerMax As Single
	Public nDiamTubMin As Single
	Public nDiamTubMax As Single
	Public bTerminado As Boolean '1: Ya definida la columna, 0:Todavia hay que trabajar sobre ella...

	'Lista de Ensayos
	Private _misEnsayos As ArrayList

	Private bHayCambios As Boolean

#Region "Proedades"

	Public Function AddEnsayo(ByVal elEnsayo As clsEnsayoSlug) As Boolean

		If elEnsayo.Nombre <> "" Then
			' The new IDE is the count before adding plus one, so with IDs 1 to n kept it becomes
			' n+1. A test with an empty name is not added, yet True is still returned.
			elEnsayo.IDE = _misEnsayos.Count + 1
			_misEnsayos.Add(elEnsayo)
			Return True
		Else
			Return True
		End If
	End Function

	Public Function RemoveEnsayo(ByVal elEnsayo As clsEnsayoSlug) As Boolean
		_misEnsayos.Remove(elEnsayo)
		' Renumbering after removal keeps IDs sequential by position: removing ID 2 of 3 leaves
		' IDs 1 and 2.
		Return renumeraItems()
	End Function

	Public Function renumeraItems() As Boolean
		Dim n As Integer = 0
		For Each ele As clsEnsayoSlug In _misEnsayos
			n += 1
			ele.IDE = n
		Next ele
		Return True
	End Function

	Public Function SustituyeEnsayo(ByVal nIndex As Integer, ByVal elEnsayo As clsEnsayoSlug) As Boolean
		' The replacement takes the old test's position, and its IDE is left as it comes; an index
		' outside the list makes ArrayList.RemoveAt throw.
		_misEnsayos.RemoveAt(nIndex)
		_misEnsayos.Insert(nIndex, elEnsayo)
		Return True
	End Function

	Public Property LosEnsayos() As ArrayList
		Get
			Return _misEnsayos
		End Get
		Set(ByVal Value As ArrayList)
			' Replaces the list itself without renumbering its tests.
			_misEnsayos = Value
		End Set
	End Property

	Public ReadOnly Property HayEnsayos() As Boolean
		Get
			Return (_misEnsayos.Count > 0)
		End Get
	End Property

	<Xml.Serialization.XmlIgnore()> _
		Public Property HayCambios() As Boolean
		Get
			Return bHayCambios
		End Get
		Set(ByVal Value As Boolean)
			bHayCambios = Value
		End Set
	End Property

	Public ReadOnly Property MiProyecto As clsProyectoSlugTest
		Get
			Return _miProyecto
		End Get
	End Property
#End Region

	Public Sub New(ByVal ElProyecto As clsProyectoSlugTest)
		' iniciaClase runs before the project is stored, so the default test is built while
		' _miProyecto is still Nothing.
		iniciaClase()
		_miProyecto = ElProyecto
	End Sub

	Public Function clonaClase() As clsPozoEnsayo
		clonaClase = New clsPozoEnsayo(_miProyecto)

		With clonaClase
			.copiaClase(Me, True)
		End With
	End Function

	Public Sub copiaClase(ByVal oClaseOri As clsPozoEnsayo, ByVal bClonaDatos As Boolean)
		' Base-class fields are copied first, then the well's own.
		MyBase.copiaClase(oClaseOri)
		_miProyecto = oClaseOri._miProyecto
		bEngravillado = oClaseOri.bEngravillado
		nDiamPerMin = oClaseOri.nDiamPerMin
		nDiamPerMax = oClaseOri.nDiamPerMax
		nDiamTubMin = oClaseOri.nDiamTubMin
		nDiamTubMax = oClaseOri.nDiamTubMax
		bTerminado = oClaseOri.bTerminado

		' True makes a new list that holds the same test objects, which also drops the default test
		' from iniciaClase. False shares the list itself.
		If bClonaDatos Then
			_misEnsayos = New ArrayList
			For Each elEnsayo As clsEnsayoSlug In oClaseOri._misEnsayos
				_misEnsayos.Add(elEnsayo)
			Next elEnsayo
		Else
			_misEnsayos = oClaseOri._misEnsayos
		End If
	End Sub

	Protected Overrides Sub iniciaClase()
		MyBase.iniciaClase()

		Tipo = tipo_captacion.Sondeo
		bEngravillado = False
		nDiamPerMin = 0
		nDiamPerMax = 0
		nDiamTubMin = 0
		nDiamTubMax = 0
		bTerminado = True

		'Por defecto tendra un unico ensayo con nombre por defecto...
		_misEnsayos = New ArrayList
		' The default test gets IDE 1, matching the numbering that AddEnsayo and renumeraItems
		' keep.
		_misEnsayos.Add(New clsEnsayoSlug(Me) With {.IDE = 1})
	End Sub

	Public Overridable Function compruebaCambios() As Boolean
		' True as soon as the well's own flag or any test reports changes; the tests are only
		' asked when the well's flag is False.
		compruebaCambios = HayCambios

		If Not compruebaCambios Then
			For Each elEnsayo As clsEnsayoSlug In _misEnsayos
				If elEnsayo.compruebaCambios() Then Return True
			Next elEnsayo
		End If
	End Function

	Public Overrides Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean
		Try
			Dim n As Integer
			Dim aux As System.Xml.XmlNode
			Dim numEnsa As Integer
			Dim nieto As String
			Dim elEnsayo As clsEnsayoSlug

			' Resets the fields and adds the default test, then lets the base class read its
			' fields; the list is cleared further down, so only the loaded tests remain.
			iniciaClase()

			MyBase.DeSerializaXML(nVersion, cabecera, doc)

			'Propios
			aux = doc.SelectSingleNode(cabecera & "pozoEngravillado")
			If Not (aux Is Nothing) Then
				bEngravillado = ((aux.InnerXml = "1") Or (aux.InnerXml.ToLower = "true"))
			End If

			aux = doc.SelectSingleNode(cabecera & "diametroPerfoMin")
			If Not (aux Is Nothing) Then nDiamPerMin = ToNumber(aux.InnerXml.ToString)
			aux = doc.SelectSingleNode(cabecera & "diametroPerfoMax")
			If Not (aux Is Nothing) Then nDiamPerMax = ToNumber(aux.InnerXml.ToString)
			aux = doc.SelectSingleNode(cabecera & "diametroEntubaMin")
			If Not (aux Is Nothing) Then nDiamTubMin = ToNumber(aux.InnerXml.ToString)
			aux = doc.SelectSingleNode(cabecera & "diametroEntubaMax")
			If Not (aux Is Nothing) Then nDiamTubMax = ToNumber(aux.InnerXml.ToString)
			aux = doc.SelectSingleNode(cabecera & "pozoTerminado")
			If Not (aux Is Nothing) Then
				bTerminado = ((aux.InnerXml = "1") Or (aux.InnerXml.ToLower = "true"))
			End If

			_misEnsayos.Clear()
			aux = doc.SelectSingleNode(cabecera & "ensayos/Numero")
			' Tests are read from Ensayo_1 up to Ensayo_Numero, each with its own prefix ending in
			' "/". A missing Numero gives an empty list, and a test whose load returns False is
			' dropped.
			numEnsa = If(aux Is Nothing, 0, CInt(aux.InnerXml))

			For n = 1 To numEnsa
				elEnsayo = New clsEnsayoSlug(Me)
				nieto = cabecera & "ensayos/Ensayo_" & n.ToString & "/"
				If elEnsayo.DeSerializaXML(nVersion, nieto, doc) Then
					_misEnsayos.Add(elEnsayo)
				End If
			Next n

			'Renumera los ensayos por si se han borrado
			renumeraItems()

			Return True
		Catch ex As Exception
			' Any exception returns False with the well partly loaded.
			Return False
		End Try
	End Function

	Public Sub desmarcaCambios()
		' Clears the well's flag and each test's flag, the counterpart of compruebaCambios.
		HayCambios = False
		For Each elEnsayo As clsEnsayoSlug In _misEnsayos
			elEnsayo.desmarcaCambios()
		Next elEnsayo
	End Sub

	Public Overrides Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean
		Try

			Dim n As Integer
			' Base-class elements are written before the well's own.
			MyBase.SerializaXML(writer)

			'propios
			writer.WriteElementString("pozoEngravillado", bEngravillado.ToString)
			writer.WriteElementString("diametroPerfoMin", nDiamPerMin.ToString)
			writer.WriteElementString("diametroPerfoMax", nDiamPerMax.ToString)
			writer.WriteElementString("diametroEntubaMin", nDiamTubMin.ToString)
			writer.WriteElementString("diametroEntubaMax", nDiamTubMax.ToString)
			writer.WriteElementString("pozoTerminado", bTerminado.ToString)

			writer.WriteStartElement("ensayos")
			writer.WriteElementString("Numero", _misEnsayos.Count.ToString)
			' The counter starts at 1 to match the Ensayo_1 to Ensayo_Numero names that
			' DeSerializaXML reads. Each test writes inside its own Ensayo_n element, and a test
			' that fails makes the whole call return False at once.
			n = 0
			For Each elEnsayo As clsEnsayoSlug In _misEnsayos
				n += 1
				writer.WriteStartElement("Ensayo_" & n.ToString)
				If Not (elEnsayo.SerializaXML(writer)) Then
					Return False
				End If
				writer.WriteEndElement()
			Next elEnsayo
			writer.WriteEndElement()
		Catch ex As Exception
			Return False
		End Try
		Return True
	End Function

End Class
