' Holds one interpretation of a slug test: fitted and option parameters plus four named XY series
' (measured, theoretical, simulated curve and corrected measurements), tied to the owning
' clsEnsayoSlug. iniciaClase sets the defaults and creates the series. Both the constructor and
' DeSerializaXML run it first, so every later step finds the series in place. cargaSerieMedida
' builds the measured series from the test's readings, while callers fill the other three through
' the matching load methods. SerializaXML and DeSerializaXML use the same element names under a
' path prefix given by the caller, and copiaClase and clonaClase copy an interpretation with
' either shared or cloned series.
Imports funGene.funMates
Imports funGene.funDeclara
Imports funGene.funExtensiones

Imports funPibe.funDeclara

Imports funTrasero
Imports funTrasero.ClaSerieDatos
Imports funTrasero.funDeclara
Imports funTrasero.funGraficoXY
Imports funSuiteCH.ClaMalla.funDeclara

<Serializable()> _
Public Class clsInterpretaSlug
	Implements IConNombre_Guarda

	''' <summary>
	''' Owning test; copiaClase and clonaClase keep the same object rather than copying it, and
	''' PuntoObserva reads the well through it.
	''' </summary>
	Private _elEnsayo As clsEnsayoSlug
	Private numID As Integer
	Private sNombre As String
	Public MODO As metodo_interpreta
	Public nTT As Single
	Public nSS As Single
	Public nKK As Single
	Public bBouwer As Boolean
	Public bChapuis As Boolean
	Public bPiel As Boolean
	Public nSigma As Single
	Public KHKV As Single
	Public FF As Integer
	Public BB As Single
	Public LE As Single
	''' <summary>
	''' The fields from MODO to LE and the bFijo flags are written by SerializaXML and read back by
	''' DeSerializaXML. TMAX, NCAM and bIniciarParam are copied by copiaClase but never written to
	''' XML, so after a load they hold the iniciaClase values 0, 50 and True.
	''' </summary>
	Public TMAX As Integer
	Public NCAM As Integer
	Public bIniciarParam As Boolean
	''' <summary>
	''' Sized by ReDim bFijo(numFijos), which gives six entries, indices 0 to 5.
	''' </summary>
	Public bFijo() As Boolean
	Const numFijos As Integer = 5
	Public sObserva As String

#Region "Atributos"
	Private laSerieMedida As clsSerieDatosXY
	Private laSerieTeorica As clsSerieDatosXY
	Private laSerieCurvaSimu As clsSerieDatosXY
	Private laSerieMedidaCorregida As clsSerieDatosXY

	Private bHayCambios As Boolean

#End Region

#Region "Propiedades"
	Public Property HayCambios As Boolean Implements IConNombre_Guarda.HayCambios
		Get
			Return bHayCambios
		End Get
		Set
			bHayCambios = Value
		End Set
	End Property

	Public Property IDE As Integer Implements IConNombre_Guarda.IDE
		Get
			Return numID
		End Get
		Set
			numID = Value
		End Set
	End Property

	Public Property Nombre As String Implements IConNombre_Guarda.Nombre
		Get
			Return sNombre
		End Get
		Set(ByVal value As String)
			' Renaming also renames all four series, so they must already exist; the measured and
			' corrected series get the same suffix text.
			sNombre = value
			laSerieMedida.Nombre = sNombre & " (" & APLI_PIBE_AVISO159 & ")"
			laSerieTeorica.Nombre = sNombre & " (" & APLI_PIBE_AVISO160 & ")"
			laSerieCurvaSimu.Nombre = sNombre & " (" & APLI_PIBE_AVISO161 & ")"
			laSerieMedidaCorregida.Nombre = sNombre & " (" & APLI_PIBE_AVISO159 & ")"
		End Set
	End Property
	Public ReadOnly Property MiEnsayo As clsEnsayoSlug
		Get
			Return _elEnsayo
		End Get
	End Property

	Public ReadOnly Property PuntoObserva As clsPozoEnsayo
		Get
			Return _elEnsayo.PozoEnsayo
		End Get
	End Property
	Public ReadOnly Property SerieMedida As clsSerieDatosXY
		Get
			Return laSerieMedida
		End Get
	End Property

	Public ReadOnly Property SerieTeorica As clsSerieDatosXY
		Get
			Return laSerieTeorica
		End Get
	End Property

	Public ReadOnly Property SerieCurvaSimulada As clsSerieDatosXY
		Get
			Return laSerieCurvaSimu
		End Get
	End Property

	Public ReadOnly Property SerieMedidasCorregidas As clsSerieDatosXY
		Get
			Return laSerieMedidaCorregida
		End Get
	End Property

#End Region

	Public Sub New(ByVal MiEnsayo As clsEnsayoSlug)
		' Defaults and the four series are created before the test reference is stored.
		iniciaClase()
		_elEnsayo = MiEnsayo
	End Sub

	Public Function clonaClase() As clsInterpretaSlug
		' The constructor builds fresh series, then copiaClase with True replaces them with
		' clones, so the copy shares only the test object with the source.
		clonaClase = New clsInterpretaSlug(_elEnsayo)
		With clonaClase
			.copiaClase(Me, True)
		End With

	End Function

	''' <summary>
	''' With bClonaDatos True the copy gets its own series through each series' clonaClase. With
	''' False both objects point at the same four series, so clearing or loading one changes the
	''' other.
	''' </summary>
	Public Sub copiaClase(ByVal oClaseOri As clsInterpretaSlug, ByVal bClonaDatos As Boolean)
		_elEnsayo = oClaseOri._elEnsayo

		numID = oClaseOri.numID
		sNombre = oClaseOri.sNombre

		MODO = oClaseOri.MODO
		nTT = oClaseOri.nTT
		nSS = oClaseOri.nSS
		nKK = oClaseOri.nKK
		bBouwer = oClaseOri.bBouwer
		bChapuis = oClaseOri.bChapuis
		bPiel = oClaseOri.bPiel
		nSigma = oClaseOri.nSigma
		KHKV = oClaseOri.KHKV
		FF = oClaseOri.FF
		BB = oClaseOri.BB
		LE = oClaseOri.LE

		' Bounded by this object's array; both sides are sized to numFijos by iniciaClase or
		' DeSerializaXML, so indices 0 to 5 match.
		For i As Integer = 0 To UBound(bFijo)
			bFijo(i) = oClaseOri.bFijo(i)
		Next i

		sObserva = oClaseOri.sObserva

		TMAX = oClaseOri.TMAX
		NCAM = oClaseOri.NCAM

		bIniciarParam = oClaseOri.bIniciarParam

		If bClonaDatos Then
			laSerieMedida = DirectCast(oClaseOri.laSerieMedida.clonaClase, clsSerieDatosXY)
			laSerieTeorica = DirectCast(oClaseOri.laSerieTeorica.clonaClase, clsSerieDatosXY)
			laSerieCurvaSimu = DirectCast(oClaseOri.laSerieCurvaSimu.clonaClase, clsSerieDatosXY)
			laSerieMedidaCorregida = DirectCast(oClaseOri.laSerieMedidaCorregida.clonaClase, clsSerieDatosXY)
		Else
			laSerieMedida = oClaseOri.laSerieMedida
			laSerieTeorica = oClaseOri.laSerieTeorica
			laSerieCurvaSimu = oClaseOri.laSerieCurvaSimu
			laSerieMedidaCorregida = oClaseOri.laSerieMedidaCorregida
		End If

		bHayCambios = oClaseOri.bHayCambios
	End Sub

#Region "Metodos Privados"
	Private Sub iniciaClase()
		numID = 0
		sNombre = APLI_SLUG_ITEM_INTERPRETA.ToUpperFirst
		MODO = metodo_interpreta.None
		nTT = 0.01
		nSS = 0.001
		nKK = 0
		bBouwer = False
		bChapuis = False
		bPiel = False
		nSigma = 0
		KHKV = 1.0
		FF = 4
		BB = 1
		' 0.1 m is the least Le that the interpretation panel's field admits (controlValorCampo, field
		' 507), so a new interpretation holds the Le the panel shows.
		LE = 0.1
		ReDim bFijo(numFijos)

		sObserva = ""

		TMAX = 0
		NCAM = 50
		bIniciarParam = True

		laSerieMedida = New clsSerieDatosXY With {.Nombre = sNombre & " (" & APLI_PIBE_AVISO159 & ")"}
		laSerieTeorica = New clsSerieDatosXY With {.Nombre = sNombre & " (" & APLI_PIBE_AVISO160 & ")"}
		laSerieCurvaSimu = New clsSerieDatosXY With {.Nombre = sNombre & " (" & APLI_PIBE_AVISO161 & ")"}
		laSerieMedidaCorregida = New clsSerieDatosXY With {.Nombre = sNombre & " (" & APLI_PIBE_AVISO159 & ")"}

		bHayCambios = False
	End Sub

#End Region

#Region "Metodos Publicos"
	''' <summary>
	''' Replaces the measured series with the given vectors; the result is what insertarDatosVector
	''' returns.
	''' </summary>
	Public Function cargaSerieMedida(ByVal XX() As Single, ByVal YY() As Single) As Boolean
		laSerieMedida.limpiarDatos()
		Return laSerieMedida.insertarDatosVector(XX, YY)
	End Function
	Public Function cargaSerieMedida() As Boolean
		' nDeci comes from the test's decimales_tiempo through fMin with 5 and fMax with 0, and
		' nPot = 10^nDeci divides each Minu value: with 2 decimals nPot is 100, and a Minu of 150
		' becomes 1.5.
		Dim nDeci As Integer = fMax(0, fMin(_elEnsayo.decimales_tiempo, 5))
		Dim deci As Integer
		Dim elem As oMedida
		Dim nPot As Integer = CInt(10 ^ nDeci)
		laSerieMedida.limpiarDatos()

		If _elEnsayo.HayMedidas Then
			' Count + 1 slots: slot 0 of nTiempo keeps the first numeric Nivel as the reference,
			' and slots 1 to deci get one point per counted reading.
			Dim nDatos(_elEnsayo.LasMedidas.Count) As Single
			Dim nTiempo(_elEnsayo.LasMedidas.Count) As Single
			deci = 0
			Dim nDato As Single
			For Each elem In _elEnsayo.LasMedidas
				' Only the first reading can stop the loop. If its Nivel is not numeric, nothing
				' is loaded and the function returns its default False; later non-numeric readings
				' are skipped without being counted.
				If deci = 0 Then
					If Not IsNumeric(elem.Nivel) Then Exit For
					nTiempo(0) = elem.Nivel
				End If
				If IsNumeric(elem.Nivel) Then
					deci += 1
					nDato = elem.Minu / nPot
					nDatos(deci) = nDato
					' Each Y value is the Nivel less the first Nivel, so the first counted reading
					' gives 0; levels 12.0 then 11.4 give 0 and -0.6.
					nTiempo(deci) = elem.Nivel - nTiempo(0)
				End If
			Next elem

			' Trims both arrays to deci + 1 entries and loads nDatos as X and nTiempo as Y. With
			' no measures or no counted reading, the series stays cleared and False is returned.
			If deci > 0 Then
				ReDim Preserve nDatos(deci)
				ReDim Preserve nTiempo(deci)
				cargaSerieMedida = cargaSerieMedida(nDatos, nTiempo)
			End If
		End If
	End Function

	''' <summary>
	''' The theoretical, simulated and corrected series use the insertarDatosVector form with extra
	''' arguments -1, -1, False; the measured series uses the short form.
	''' </summary>
	Public Function cargaSerieTeorica(ByVal XX() As Single, ByVal YY() As Single) As Boolean
		laSerieTeorica.limpiarDatos()
		Return laSerieTeorica.insertarDatosVector(XX, YY, -1, -1, False)
	End Function

	Public Function cargaSerieCurvaSimulada(ByVal XX() As Single, ByVal YY() As Single) As Boolean
		laSerieCurvaSimu.limpiarDatos()
		Return laSerieCurvaSimu.insertarDatosVector(XX, YY, -1, -1, False)
	End Function

	Public Function cargaSerieCurvaMedidasCorregidas(ByVal XX() As Single, ByVal YY() As Single) As Boolean
		laSerieMedidaCorregida.limpiarDatos()
		Return laSerieMedidaCorregida.insertarDatosVector(XX, YY, -1, -1, False)
	End Function

	Public Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean
		Try
			Dim n As Integer
			Dim aux As System.Xml.XmlNode
			Dim numFi As Integer

			' Resets every field and rebuilds the series first, so values missing from the XML
			' keep their defaults and the Nombre setter finds the series. On an exception the
			' object keeps whatever had been read up to that point.
			iniciaClase()

			aux = doc.SelectSingleNode(cabecera & "id")
			If Not (aux Is Nothing) Then
				IDE = CInt(aux.InnerXml)
			End If

			aux = doc.SelectSingleNode(cabecera & "nombre")
			If Not (aux Is Nothing) Then
				Nombre = aux.InnerText
			End If
			aux = doc.SelectSingleNode(cabecera & "tipo")
			If Not (aux Is Nothing) Then
				' SerializaXML stores the mode as a byte number, and it is cast back to
				' metodo_interpreta here.
				MODO = CType(CInt(aux.InnerXml), metodo_interpreta)
			End If

			aux = doc.SelectSingleNode(cabecera & "transmisividad")
			' When absent, transmissivity and storage fall back to the text "0". Unlike the other
			' numbers, both pass through controlValorCampo with their rango_Slug field before
			' being stored.
			Dim sValor As String = "0"
			If Not (aux Is Nothing) Then
				sValor = aux.InnerXml.ToString
			End If
			nTT = controlValorCampo(rango_Slug.TT, 1, sValor)

			aux = doc.SelectSingleNode(cabecera & "coefAlmacena")
			sValor = "0"
			If Not (aux Is Nothing) Then
				sValor = aux.InnerXml.ToString
			End If
			nSS = controlValorCampo(rango_Slug.SS, 2, sValor)

			aux = doc.SelectSingleNode(cabecera & "permeabilidad")
			If Not (aux Is Nothing) Then nKK = ToNumber(aux.InnerXml.ToString)
			aux = doc.SelectSingleNode(cabecera & "correccionBouwer")
			If Not (aux Is Nothing) Then
				' Booleans accept "1" or "true" in any case; SerializaXML writes Boolean.ToString,
				' "True" or "False", which this test reads back.
				bBouwer = ((aux.InnerXml = "1") Or (aux.InnerXml.ToLower = "true"))
			End If
			aux = doc.SelectSingleNode(cabecera & "correccionChapuis")
			If Not (aux Is Nothing) Then
				bChapuis = ((aux.InnerXml = "1") Or (aux.InnerXml.ToLower = "true"))
			End If
			aux = doc.SelectSingleNode(cabecera & "efectoPiel")
			If Not (aux Is Nothing) Then
				bPiel = ((aux.InnerXml = "1") Or (aux.InnerXml.ToLower = "true"))
			End If
			aux = doc.SelectSingleNode(cabecera & "factorPiel")
			If Not (aux Is Nothing) Then nSigma = ToNumber(aux.InnerXml.ToString)
			aux = doc.SelectSingleNode(cabecera & "anisotropia")
			If Not (aux Is Nothing) Then KHKV = ToNumber(aux.InnerXml.ToString)
			aux = doc.SelectSingleNode(cabecera & "factorForma")
			If Not (aux Is Nothing) Then FF = ToNumber(aux.InnerXml.ToString)
			aux = doc.SelectSingleNode(cabecera & "corteEnOrigen")
			If Not (aux Is Nothing) Then BB = ToNumber(aux.InnerXml.ToString)
			aux = doc.SelectSingleNode(cabecera & "longColAgua")
			If Not (aux Is Nothing) Then LE = ToNumber(aux.InnerXml.ToString)
			aux = doc.SelectSingleNode(cabecera & "observaciones")
			If Not (aux Is Nothing) Then sObserva = aux.InnerText

			aux = doc.SelectSingleNode(cabecera & "paramFijos/Numero")
			' A missing Numero reads as 0 and leaves every bFijo entry False. Fijo_0 up to
			' Fijo_(Numero-1) are read, so a Numero above 6 indexes past bFijo, and the whole load
			' returns False.
			numFi = If(aux Is Nothing, 0, CInt(aux.InnerXml))
			ReDim bFijo(numFijos)
			For n = 0 To numFi - 1
				aux = doc.SelectSingleNode(cabecera & "paramFijos/Fijo_" & n.ToString)
				If Not (aux Is Nothing) Then bFijo(n) = ((aux.InnerXml = "1") Or (aux.InnerXml.ToLower = "true"))
			Next n

			DeSerializaXML = True
		Catch ex As Exception
			DeSerializaXML = False
		End Try
	End Function

	Public Function guardar() As Boolean Implements IConNombre_Guarda.guardar
		' Saving does nothing here and reports success.
		Return True
	End Function

	Public Function hayDatos() As Boolean
		' Data count as present when the corrected series, not the measured one, has at least one
		' good point.
		Return (laSerieMedidaCorregida.NumeroDatosBuenos > 0)
	End Function

	Public Function hayCurva() As Boolean
		' A curve needs more than five good points: 5 gives False, 6 gives True.
		Return (laSerieCurvaSimu.NumeroDatosBuenos > 5)
	End Function

	Public Function limpiaSeries(ByVal nOpcion As Integer) As Boolean
		' nOpcion 0 clears all four series, and 1 to 4 clear the measured, theoretical, simulated
		' and corrected series one each; any other value clears nothing and still returns True.
		If nOpcion = 0 Or nOpcion = 1 Then laSerieMedida.limpiarDatos()
		If nOpcion = 0 Or nOpcion = 2 Then laSerieTeorica.limpiarDatos()
		If nOpcion = 0 Or nOpcion = 3 Then laSerieCurvaSimu.limpiarDatos()
		If nOpcion = 0 Or nOpcion = 4 Then laSerieMedidaCorregida.limpiarDatos()
		Return True
	End Function

	Public Function sePuedeCerrar() As Boolean Implements IConNombre_Guarda.sePuedeCerrar
		Dim elCambio As Boolean = False
		elCambio = bHayCambios
		' The pending-change flag and a warning text go to confirCerrar, whose answer is returned
		' as whether closing may go ahead.
		Return confirCerrar(Me, elCambio, APLI_PIBE_AVISO81 & "." & vbCrLf & APLI_GENE_AVISO80_1)
	End Function

	Public Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean
		Try
			Dim n As Integer
			' Writes bare child elements into whatever element the caller has open, with the names
			' DeSerializaXML reads under its prefix.
			writer.WriteElementString("id", IDE.ToString)
			writer.WriteElementString("nombre", Nombre)
			writer.WriteElementString("tipo", CByte(MODO).ToString)
			writer.WriteElementString("transmisividad", nTT.ToString)
			writer.WriteElementString("coefAlmacena", nSS.ToString)
			writer.WriteElementString("permeabilidad", nKK.ToString)
			writer.WriteElementString("correccionBouwer", bBouwer.ToString)
			writer.WriteElementString("correccionChapuis", bChapuis.ToString)
			writer.WriteElementString("efectoPiel", bPiel.ToString)
			writer.WriteElementString("factorPiel", nSigma.ToString)
			writer.WriteElementString("anisotropia", KHKV.ToString)
			writer.WriteElementString("factorForma", FF.ToString)
			writer.WriteElementString("corteEnOrigen", BB.ToString)
			writer.WriteElementString("longColAgua", LE.ToString)
			writer.WriteElementString("observaciones", sObserva)
			writer.WriteStartElement("paramFijos")
			' Numero is the entry count, UBound + 1, which is 6 for an array sized by iniciaClase.
			writer.WriteElementString("Numero", (UBound(bFijo) + 1).ToString)
			For n = 0 To UBound(bFijo)
				writer.WriteElementString("Fijo_" & n.ToString, bFijo(n).ToString)
			Next n
			writer.WriteEndElement()
		Catch ex As Exception
			Return False
		End Try
		Return True
	End Function

	Public Overrides Function ToString() As String
		' The object displays as its interpretation name.
		Return Nombre
	End Function
#End Region

End Class
