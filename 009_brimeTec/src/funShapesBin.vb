' Saves and loads a vector layer as a binary .sch file, a .dbf attribute table and an optional
' .xml legend. sapoBinarioEscribe writes a 50-byte header, holding the 12-character name as
' two-byte chars, the version, the bounding box, the UTM zone, the geometry type and the record
' count. It then writes one record per visible shape through the escribe helpers and rebuilds the
' layer's table so its rows match the records. sapoBinarioLee checks the header and walks the
' records with leeShapeBin, which dispatches to leePunto, leePoligono or leePolilinea and moves a
' shared byte offset, then attaches the .dbf and the legend read by leyendaLee. Records must carry
' IDs 1, 2, 3 in order, because the reader checks each one against its position.
Imports funGene
Imports funGDI
Imports funGene.funMates
Imports funGene.funMisce

Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

Imports System.Math
Imports funGene.funDeclara
Imports funGDI.funGDI


Public Module funShapesBin
	''' <summary>
	''' Written into both the binary header and the legend XML; both readers load it but neither
	''' compares it.
	''' </summary>
	Private Const VERSION_ACTUAL As Short = 100
	''' <summary>
	''' Exactly 12 characters, written and compared as 12 two-byte chars at the start of the .sch
	''' file; a different length would shift every later header field away from the 50-byte header
	''' the readers assume.
	''' </summary>
	Private Const NOMBRE = "Sapo Binario"

	''' <summary>
	''' Writes the legend as XML: a Leyenda_Capa root holding version, campo, numSimbol and a
	''' Simbolos element in which each symbol is wrapped in Simb_1, Simb_2, and so on, and
	''' serialized with XmlSerializer. leyendaLee relies on that numbering starting at 1 and rising
	''' by one. Returns True only when the whole document was written; on error it fills Err and
	''' shows a message box.
	''' </summary>
	Private Function leyendaEscribe(ByVal laCapa As clsCapaShape, ByVal sArchivo As String) As Boolean
			Dim miSerializador As XmlSerializer
			Dim elSimbolo As clsSimbolo
			Dim x As Integer
			Dim numSimbols As Integer
			Dim oStreamWriter As New System.Xml.XmlTextWriter(sArchivo, Nothing)
			leyendaEscribe = False
			Try
				With oStreamWriter
					.Formatting = System.Xml.Formatting.Indented
					.Indentation = 3
					.WriteStartDocument()
					.WriteStartElement("Leyenda_Capa")
					.WriteElementString("version", VERSION_ACTUAL.ToString)
					.WriteElementString("campo", laCapa.CAMPO)
					numSimbols = laCapa.MiLeyenda.Count
					.WriteElementString("numSimbol", numSimbols.ToString)
					.WriteStartElement("Simbolos")
					miSerializador = New XmlSerializer(GetType(clsSimbolo))
					' Element numbers are 1-based while MiLeyenda is 0-based, hence the x - 1
					' below.
					For x = 1 To numSimbols
						.WriteStartElement("Simb_" & x.ToString)
						elSimbolo = CType(laCapa.MiLeyenda(x - 1), clsSimbolo)
						miSerializador.Serialize(oStreamWriter, elSimbolo)
						.WriteEndElement()
					Next
					miSerializador = Nothing
					.WriteEndElement()
					.WriteEndElement()
					.WriteEndDocument()
					leyendaEscribe = True
				End With
			Catch ex As Exception
				Err.Number = -2147220970
				Err.Source = "funShapesBin.leyendaEscribe"
				Err.Description = APLI_GENE_AVISO32 & " (" & sArchivo & ")"
				MsgBox("procedure: funShapesBin.leyendaEscribe " & Err.Source & "   " & Err.Number & "   " & Err.Description)
			End Try
			' Reached on both the success and the error path, so the file is flushed and closed
			' either way.
			oStreamWriter.Flush()
			oStreamWriter.Close()
			oStreamWriter = Nothing
		End Function
		''' <summary>
		''' Reads a legend written by leyendaEscribe into laCapa and returns whether it succeeded.
		''' On success the layer gets the stored field name and the symbol list, which is empty when
		''' numSimbol is 0. On a missing file or any error the field name is cleared and the legend
		''' becomes a single default symbol, so the layer always ends with a legend.
		''' </summary>
		Private Function leyendaLee(ByRef laCapa As clsCapaShape, ByVal sArchivo As String) As Boolean
			Dim oStreamReader As Xml.XmlTextReader = Nothing
			Dim sCad As String
			Dim i As Integer
			Dim numSimbols As Integer
			Dim miLeyneda As New ArrayList
			Dim miSerializador As XmlSerializer
			Dim elSimbolo As clsSimbolo
			Dim sCampo As String = ""
			Dim OK_AL_LEER As Boolean = False
			' Jumps straight to the fallback legend when buscaDir returns an empty string for the
			' path.
			If funGene.buscaDir(sArchivo, FileAttribute.Normal) = "" Then GoTo salir
			Try
				oStreamReader = New Xml.XmlTextReader(sArchivo)
				oStreamReader.WhitespaceHandling = Xml.WhitespaceHandling.None
				' MoveToContent lands on the root and Read steps to its first child, so the next
				' three reads must find version, campo and numSimbol in exactly that order.
				oStreamReader.MoveToContent()
				oStreamReader.Read()
				sCad = oStreamReader.ReadElementString("version")
				sCampo = oStreamReader.ReadElementString("campo")
				' The count is taken from the third element by position; its name is not checked.
				numSimbols = oStreamReader.ReadElementContentAsInt()
				If numSimbols > 0 Then
					miSerializador = New XmlSerializer(GetType(clsSimbolo))
					'Este ciclo es para ignorar el resto del archivo. Solo vemos si estan los nodos que nos interesan
					While oStreamReader.Read
						sCad = oStreamReader.Name
						' A Simb_N wrapper sets i to the position the next symbol must take; its
						' end tag has the same name and yields the same value.
						If sCad.Contains("Simb_") Then
							i = getIndex(sCad)
						ElseIf sCad = "clsSimbolo" Then           'esto se dispara cada vez que encuentra uno
							elSimbolo = miSerializador.Deserialize(oStreamReader)
							If Not (elSimbolo Is Nothing) Then
								miLeyneda.Add(elSimbolo)
							Else
								Err.Raise(-2147220971, "funShapesBin.leyendaLee", APLI_GENE_AVISO34)
							End If
							' After adding, i must equal the list size, so Simb_1, Simb_2 and the
							' rest must appear in order; a gap or repeat raises an error and the
							' fallback legend is used.
							If i <> miLeyneda.Count Then Err.Raise(-2147220971, "funShapesBin.leyendaLee", APLI_GENE_AVISO34)
							' Stops once the declared number of symbols is read, so anything after
							' them is ignored.
							If miLeyneda.Count >= numSimbols Then Exit While
						End If
					End While
					miSerializador = Nothing
				End If
				OK_AL_LEER = True
			Catch ex As Exception
				MsgBox(ex.Message, MsgBoxStyle.Exclamation, APLI_GENE_AVISO111 & " (" & sArchivo & ")")
				' Finally still closes the reader before control reaches salir.
				GoTo salir
			Finally
				If Not (oStreamReader Is Nothing) Then oStreamReader.Close()
				oStreamReader = Nothing
			End Try
salir:
			If OK_AL_LEER = True Then ' es que no ha habido problemas
				laCapa.CAMPO = sCampo
				laCapa.MiLeyenda = miLeyneda
			Else
				laCapa.CAMPO = ""
				miLeyneda.Clear()
				miLeyneda.Add(funCapas.nuevoSimboloDefecto(0, "", laCapa.Tipo_Elemento))
				laCapa.MiLeyenda = miLeyneda
			End If
			Return OK_AL_LEER
		End Function

    ''' <summary>
    ''' Writes laCapa to name.sch, name.dbf and, when a legend field is set, name.xml, then points
    ''' the layer at the new files. Only visible shapes are written. Their rows are copied from a
    ''' snapshot of the attribute table into the layer's own table, which is emptied first, so the
    ''' saved table and the binary records stay aligned one to one. Returns True on success;
    ''' otherwise it shows a message box and returns False, with the cursor restored in both cases.
    ''' </summary>
    Friend Function sapoBinarioEscribe(ByRef laCapa As clsCapaShape, ByRef elArchivo As clsArchivo) As Boolean
        Const cadXML As String = NOMBRE

		Dim BUEN_FIN As Boolean = False
		Dim xMin, xMax, yMin, yMax As Single
		Dim i, j, imprimibles As Integer
		Dim enteros As Integer
		Dim escondidos As Integer
		Dim husoutm As Short
		Dim tipoFormas As Short

		Dim elShape As clsShape
		Dim Archivo_de_CapaShape As String
		Dim _misShapes As ArrayList
		Dim laTablaCapa As clsTablaDBF
		Dim nombreDBF As String
		Dim FileLength As Integer
		Dim regisLength As Integer
		Dim miCursor As System.Windows.Forms.Cursor
		Dim cBuf As Object()

		miCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor 'esto no funciona (la primera vez), pero bueno, para la próxima vez. ( en leer sí que funciona !!)

		husoutm = laCapa.HusoUTM
		tipoFormas = laCapa.Tipo_Elemento  'la geometria
		xMin = laCapa.xMin
		yMin = laCapa.yMin
		xMax = laCapa.xMax
		yMax = laCapa.yMax

		Try
			'  mi CAPA
			elArchivo.NombreCompleto = elArchivo.NombreSinExtension & ".sch"
			enteros = laCapa.cuentaVisibles()
			imprimibles = laCapa.Enumera.Count
			' Nothing is written when no shape is visible or the table has no columns.
			If enteros <= 0 Or laCapa.TablaCapa.Columnas <= 0 Then Err.Raise(APLI_SAPOS_ERROR_01, "funShapesBin.escribeSapoBinario", APLI_SAPOS_ERROR_01 & ".")
			_misShapes = New ArrayList
			' Outside edit mode the shapes live in the open file, so they are read into memory and
			' the file is closed before the table is reopened from its own file. In edit mode the
			' in-memory shapes are used and the table is cloned, because the layer's table is
			' emptied further down.
			If Not laCapa.ModoEdicion Then
				If laCapa.FileOpen Then
					For i = 0 To laCapa.Count - 1
						elShape = laCapa.ItemShape(i)
						If Not elShape Is Nothing Then
							_misShapes.Add(elShape)
							elShape = Nothing
						End If
					Next
				End If
				laCapa.FileClose()
				laTablaCapa = New clsTablaDBF(laCapa.TablaCapa.Archivo, laCapa.TablaCapa.CamposFijos)
			Else
				_misShapes = laCapa.misShapes
				laTablaCapa = CType(laCapa.TablaCapa, clsTablaDBF).clonaClase
			End If

			' The snapshot must have exactly one row per shape, because row i is paired with shape
			' i in the loop below.
			If laTablaCapa.Filas <> _misShapes.Count Then Err.Raise(APLI_SAPOS_ERROR_02, "funShapesBin.escribeSapoBinario", APLI_SAPOS_ERROR_02 & ".")
			laCapa.ReBound()
			'  los datos binarios SON EN INTEL "DANDO LA VUELTA"   lowendian/bigendian
			Dim binWriter As System.IO.FileStream
			binWriter = File.OpenWrite(elArchivo.NombreCompleto)
			Try

			For i = 0 To 11
				' Each Char gives two bytes, so the name fills bytes 0 to 23. Version (2),
				' bounding box (16), UTM zone (2), geometry type (2) and count (4) then bring the
				' header to 50 bytes. BitConverter uses the machine's byte order for every field,
				' the same order the reader decodes with.
				binWriter.Write(BitConverter.GetBytes(cadXML(i)), 0, 2)
			Next
			binWriter.Write(BitConverter.GetBytes(VERSION_ACTUAL), 0, 2) '      'debería ser la version que crea el binario. (es 100)
			binWriter.Write(BitConverter.GetBytes(xMin), 0, 4)
			binWriter.Write(BitConverter.GetBytes(xMax), 0, 4)
			binWriter.Write(BitConverter.GetBytes(yMin), 0, 4)
			binWriter.Write(BitConverter.GetBytes(yMax), 0, 4)
			binWriter.Write(BitConverter.GetBytes(husoutm), 0, 2)
			binWriter.Write(BitConverter.GetBytes(tipoFormas), 0, 2)

			'aqui tengo que saber cuantos objetos/registros hay
			'De eso depende la longitud del archivo para DBF
			FileLength = 0
			regisLength = 0
			' The stored record count is the number of visible shapes, which is also how many IDE
			' values the loop below assigns.
			escondidos = enteros
			FileLength = escondidos
			binWriter.Write(BitConverter.GetBytes(FileLength), 0, 4)
			j = 50

			' The layer's table is emptied and refilled only with rows of visible shapes, while
			' laTablaCapa keeps every original row for lookup by index.
			laCapa.TablaCapa.removeFilas()
			Dim IDE As Integer = 0
			For i = 0 To _misShapes.Count - 1
				elShape = _misShapes.Item(i)
				If elShape.Visible = True Then
					' IDE counts only visible shapes, so records carry 1, 2, 3 without gaps, which
					' sapoBinarioLee requires. Example: visible, hidden, visible are written with
					' IDE 1 and 2, and snapshot rows 0 and 2 are kept.
					IDE = IDE + 1
					binWriter.Write(BitConverter.GetBytes(IDE), 0, 4)
					Select Case laCapa.Tipo_Elemento
						Case funCapas.TipoFormas.Puntos
							escribePunto(binWriter, CType(elShape, clsShapePunto))
						Case funCapas.TipoFormas.Poligonos
							escribePoligono(binWriter, CType(elShape, clsShapePoligono))
						Case funCapas.TipoFormas.Lineas
							escribePolilinea(binWriter, CType(elShape, clsShapePolilinea))
					End Select

					cBuf = laTablaCapa.todaLaFila(i)
					laCapa.TablaCapa.addFila(cBuf)
				End If
			Next
			Finally
				' Closed in Finally so the .sch handle is released even if a record write throws.
				binWriter.Close()
			End Try
			Archivo_de_CapaShape = elArchivo.NombreSinExtension & ".dbf"
			' The layer's table switches to the new .dbf only when that write succeeds.
			If laCapa.TablaCapa.TablaEscribe(New clsArchivo(Archivo_de_CapaShape, elArchivo.NombreArchivo())) Then
				laCapa.HayTabla = True
				laCapa.TablaCapa.Archivo = New clsArchivo(Archivo_de_CapaShape, elArchivo.NombreArchivo())
			End If
			laCapa.misShapes = New ArrayList
			CType(laCapa.TablaCapa, clsTablaDBF).DBFdescarga()


			If laCapa.CAMPO <> "" And laCapa.MiLeyenda.Count > 0 Then
				Archivo_de_CapaShape = elArchivo.NombreSinExtension & ".xml"
				' ya casi no lo uso
				leyendaEscribe(laCapa, Archivo_de_CapaShape)
			End If


			elArchivo.Nombre = laCapa.Nombre
			elArchivo.Descripcion = laCapa.Descripcion
			elArchivo.Filtro = laCapa.Filtro
			elArchivo.Fecha = Now
			laCapa.Archivo = elArchivo.clonaClase
			' The layer is marked saved and out of edit mode only after every file step above has
			' completed.
			laCapa.HayCambios = False
			laCapa.ModoEdicion = False
			BUEN_FIN = True
		Catch ex As Exception
			MsgBox(ex.Message, 16, APLI_SAPOS_AVISO1_1 & " " & elArchivo.NombreArchivo & " " & APLI_SAPOS_AVISO1_2 & ".")
		End Try
		System.Windows.Forms.Cursor.Current = miCursor
		Return BUEN_FIN
	End Function
	''' <summary>
	''' Point record body: X then Y as 4-byte singles, so with the 4-byte IDE a point record is 12
	''' bytes, the amount leePunto advances. The PointF comes from clsShapePunto's own conversion.
	''' </summary>
	Private Function escribePunto(ByRef fs As System.IO.FileStream, ByVal miPunto As clsShapePunto) As Boolean
		Dim elPunto As PointF = CType(miPunto, PointF)
		fs.Write(BitConverter.GetBytes(elPunto.X), 0, 4)
		fs.Write(BitConverter.GetBytes(elPunto.Y), 0, 4)
		Return True
	End Function
	''' <summary>
	''' Polygon record body: bounding box (16 bytes), part count, total vertex count, one start
	''' index per part, then every vertex as X,Y singles. With the 4-byte IDE that makes 28 + 4 ×
	''' parts + 8 × vertices bytes, the amount leePoligono advances the offset.
	''' </summary>
	Private Function escribePoligono(ByRef fs As System.IO.FileStream, ByVal miPoly As clsShapePoligono) As Boolean
		Dim cualparte As clsShapePart 'arraylist
		Dim el_punto As PointF
		Dim cpar As Integer
		Dim i, j, NumPuntos As Integer
		For Each cualparte In miPoly.Enumera
			NumPuntos = NumPuntos + cualparte.Count  'arraylist
		Next
		fs.Write(BitConverter.GetBytes(miPoly.xMin), 0, 4)
		fs.Write(BitConverter.GetBytes(miPoly.xMax), 0, 4)
		fs.Write(BitConverter.GetBytes(miPoly.yMin), 0, 4)
		fs.Write(BitConverter.GetBytes(miPoly.yMax), 0, 4)
		fs.Write(BitConverter.GetBytes(miPoly.Count), 0, 4)
		fs.Write(BitConverter.GetBytes(NumPuntos), 0, 4)

		cpar = 0
		' Start indices are cumulative: parts of 4, 5 and 3 points give 0, 4, 9 with a total of
		' 12. The last part's end is implied by the total, which is why the loop stops at Count -
		' 2.
		fs.Write(BitConverter.GetBytes(cpar), 0, 4)
		For i = 0 To miPoly.Count - 2
			cpar = cpar + miPoly.Item(i).Count      'arraylist
			fs.Write(BitConverter.GetBytes(cpar), 0, 4)
		Next


		For i = 0 To miPoly.Count - 1
			cualparte = miPoly.Item(i)
			For j = 0 To cualparte.Count - 1
				el_punto = cualparte.Item(j)
				fs.Write(BitConverter.GetBytes(el_punto.X), 0, 4)
				fs.Write(BitConverter.GetBytes(el_punto.Y), 0, 4)
			Next
		Next
		Return True
	End Function

	''' <summary>
	''' Same byte layout as escribePoligono, so leePolilinea uses the same size arithmetic as
	''' leePoligono.
	''' </summary>
	Private Function escribePolilinea(ByRef fs As System.IO.FileStream, ByVal miPoly As clsShapePolilinea) As Boolean
		Dim cualparte As clsShapePart
		Dim el_punto As PointF
		Dim cpar As Integer
		Dim i, j, NumPuntos As Integer
		For Each cualparte In miPoly.Enumera
			NumPuntos = NumPuntos + cualparte.Count
		Next
		fs.Write(BitConverter.GetBytes(miPoly.xMin), 0, 4)
		fs.Write(BitConverter.GetBytes(miPoly.xMax), 0, 4)
		fs.Write(BitConverter.GetBytes(miPoly.yMin), 0, 4)
		fs.Write(BitConverter.GetBytes(miPoly.yMax), 0, 4)
		fs.Write(BitConverter.GetBytes(miPoly.Count), 0, 4)
		fs.Write(BitConverter.GetBytes(NumPuntos), 0, 4)

		cpar = 0
		fs.Write(BitConverter.GetBytes(cpar), 0, 4)
		For i = 0 To miPoly.Count - 2
			cpar = cpar + miPoly.Item(i).Count
			fs.Write(BitConverter.GetBytes(cpar), 0, 4)
		Next


		For i = 0 To miPoly.Count - 1
			cualparte = miPoly.Item(i)
			For j = 0 To cualparte.Count - 1
				el_punto = cualparte.Item(j)
				fs.Write(BitConverter.GetBytes(el_punto.X), 0, 4)
				fs.Write(BitConverter.GetBytes(el_punto.Y), 0, 4)
			Next
		Next
		Return True
	End Function
	''' <summary>
	''' Builds a layer from a .sch file, its .dbf and its optional .xml legend. The header is
	''' validated by name, and each record is read through leeShapeBin and registered with AddEle at
	''' its starting offset. The attribute table must end with one row per shape; if the .dbf gives
	''' no rows, an ID-only table is generated and written to the TEMP folder. Returns Nothing on
	''' any failure, after closing the stream and showing a message.
	''' </summary>
	Friend Function sapoBinarioLee(ByRef elArchivo As clsArchivo) As clsCapaShape


		' se supone que solo se llama desde mi aplicación.
		Dim elsapo As New clsArchivo
		Dim buf(100) As Byte
		Dim BUEN_FIN As Boolean

		Dim i, Way As Integer
		Dim laCapaShape As clsCapaShape = Nothing
		Dim laTablaCapa As clsTablaDBF
		BUEN_FIN = False
		Dim miCursor As System.Windows.Forms.Cursor
		miCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor 'esto no funciona (la primera vez), pero bueno, para la próxima vez. ( en leer sí que funciona !!)
		Dim dataSH As FileStream = Nothing
		Try
			' The layer opens the file itself; its stream is then read directly here and, record
			' by record, by leeShapeBin.
			laCapaShape = New clsCapaShape() With {.Archivo = elArchivo, ._tipoFormatoArchivo = 1}  ' creo la capa
			If laCapaShape.FileOpen Then
				dataSH = laCapaShape.oFileStream
			Else
				dataSH = Nothing
				Err.Raise(-2147220971, "funShapes.FicheroLee", APLI_GENE_AVISO111 & " (" & elArchivo.NombreCompleto & ")")
			End If
			Dim sCadena As String
			sCadena = ""
			For i = 0 To 11
				dataSH.Read(buf, 0, 2)
				sCadena = sCadena & BitConverter.ToChar(buf, 0).ToString
			Next
			' A file whose first 12 characters differ from NOMBRE is refused before any other
			' field is read.
			If sCadena <> NOMBRE Then
				Err.Raise(-2147220971, "funShapes.FicheroLee", APLI_GENE_AVISO34)
			End If
			Dim VERSION_LEIDA As Int16
			dataSH.Read(buf, 0, 2)
			VERSION_LEIDA = BitConverter.ToInt16(buf, 0)
			Dim xMin, xMax, yMin, yMax As Single
			Dim husoutm As Int16
			Dim enteros As Int32
			Dim escondidos As Int32
			Dim tipoFormas As Int16
			Dim tempidx As Integer
			dataSH.Read(buf, 0, 4)
			' The four singles arrive in written order: xMin, xMax, yMin, yMax. The local names do
			' not follow that order, and the assignments below put each value back into the
			' matching layer field.
			yMin = BitConverter.ToSingle(buf, 0)
			dataSH.Read(buf, 0, 4)
			xMax = BitConverter.ToSingle(buf, 0)
			dataSH.Read(buf, 0, 4)
			yMax = BitConverter.ToSingle(buf, 0)
			dataSH.Read(buf, 0, 4)
			xMin = BitConverter.ToSingle(buf, 0)
			dataSH.Read(buf, 0, 2)
			husoutm = BitConverter.ToInt16(buf, 0)
			dataSH.Read(buf, 0, 2)
			tipoFormas = BitConverter.ToInt16(buf, 0)
			dataSH.Read(buf, 0, 4)
			enteros = BitConverter.ToInt32(buf, 0)
			' aqui tengo que saber cuantos objetos/registros hay
			' De eso depende la longitud del archivo para DBF
			laCapaShape.ModoEdicion = True
			laCapaShape.Tipo_Elemento = tipoFormas
			laCapaShape.xMin = yMin
			laCapaShape.xMax = xMax
			laCapaShape.yMin = yMax
			laCapaShape.yMax = xMin
			laCapaShape.HusoUTM = husoutm
			laCapaShape.Abierto = True
			' Records start right after the 50-byte header.
			Way = 50
			For i = 1 To enteros
				Dim leEle As New clsGeoRectangulo With {.IDE = i}
				leEle.Visible = True
				leEle.Seleccionado = False
				' leeShapeBin moves Way past the record, so the starting offset is saved first to
				' be stored with the shape.
				Dim elway As Integer = Way
				Dim SihayShape As clsShape = leeShapeBin(laCapaShape, leEle, Way, True) ' me lee y maneja internamente
				' A missing shape, or one whose IDE is not its position i, aborts the whole load.
				If Not SihayShape Is Nothing AndAlso SihayShape.IDE = i Then
					SihayShape.CalculaCentroide()
					leEle = SihayShape
					laCapaShape.AddEle(leEle, i, elway) 'implica una inserción
				Else
					' ERROR con el read
					If System.Diagnostics.Debugger.IsAttached Then Stop
					Err.Raise(-2147220971, "funShapes.FicheroLee", APLI_GENE_AVISO111 & " (" & elArchivo.NombreCompleto & ")")
				End If
				leEle = Nothing
			Next
			laCapaShape.FileClose()

			' A file with zero records is refused too, because Count must be positive.
			If Not (laCapaShape.Count > 0 And laCapaShape.Count = enteros) Then Err.Raise(-2147220971, "funShapes.FicheroLee", APLI_GENE_AVISO111 & " (" & elArchivo.NombreCompleto & ")")
			elsapo = New clsArchivo(elArchivo.NombreSinExtension & ".dbf", "", "", "")
            If laCapaShape.Tipo_Elemento = funCapas.TipoFormas.Lineas Then
                tempidx = 2
            ElseIf laCapaShape.Tipo_Elemento = funCapas.TipoFormas.Poligonos Then
                tempidx = 3
            Else
				tempidx = 1
			End If
			laTablaCapa = New clsTablaDBF(elsapo, tempidx)
			' The generated table has one ID column numbered 1 to Count, so the layer still has
			' one row per shape. It is written to a timestamped file under TEMP, and a failed
			' write leaves no table, which then fails the check below.
			If (laTablaCapa Is Nothing OrElse laTablaCapa.Filas <= 0) AndAlso laCapaShape.Count > 0 Then
				Dim laCampitos As New ArrayList
				Dim miFila As DataRow
				laCampitos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))
				laTablaCapa = New clsTablaDBF(laCampitos, 1) '' no se pasa el nombre para que no lo lea
				For i = 0 To laCapaShape.Count - 1
					miFila = laTablaCapa.nuevaFila(False)
					miFila("ID") = i + 1
					laTablaCapa.addFila(miFila)
					miFila = Nothing
				Next
				elsapo = New clsArchivo(System.Environment.GetEnvironmentVariable("TEMP") & "\Temporal_" & Format(Now, "yyyyMMdd_HHmmss") & ".dbf", "", "", "")
				If Not laTablaCapa.TablaEscribe(elsapo) Then laTablaCapa = Nothing
			End If
			If laTablaCapa Is Nothing OrElse laTablaCapa.Filas <> laCapaShape.Count() Then
				' ESTE ES EL ERROR QUE DA CUANDO NO HAY FICHERO SQL.
				Err.Raise(-2147220971, "funShapes.FicheroLee", APLI_GENE_AVISO111 & " (" & elArchivo.NombreCompleto & ")")
			End If
			' The layer's table takes the loaded rows, and its file is set to the .dbf actually
			' used, either the original or the generated one.
			CType(laCapaShape.TablaCapa, clsTablaDBF).copiaClase(laTablaCapa)
			laCapaShape.HayTabla = True
			laCapaShape.TablaCapa.Archivo = elsapo.clonaClase
			CType(laCapaShape.TablaCapa, clsTablaDBF).DBFdescarga()

			elsapo = New clsArchivo(elArchivo.NombreSinExtension & ".xml", "", "", "")
			' If leyendaLee fails it has already cleared the field and installed the default
			' legend. The field is kept only when the table has a column of that name, and the
			' column's own Nombre is stored.
			If leyendaLee(laCapaShape, elsapo.NombreCompleto) Then
				Dim lecampito As clsCampo = New clsCampo
				lecampito = laTablaCapa.buscaCampo(laCapaShape.CAMPO)
				If Not lecampito Is Nothing Then
					laCapaShape.HayAVL = True   'creo que es mejor', porque va a leer del fichero sqlite
					laCapaShape.CAMPO = lecampito.Nombre
				End If
			End If
			laCapaShape.ModoEdicion = False
			BUEN_FIN = True
		Catch ex As Exception
			' Closed here only on failure; on success FileClose has already released the stream.
			If dataSH IsNot Nothing Then dataSH.Close()
			MsgBox(ex.Message, 48, APLI_SAPOS_AVISO1_1 & " " & elArchivo.NombreArchivo & " " & APLI_SAPOS_AVISO1_3 & ".")
		End Try
		System.Windows.Forms.Cursor.Current = miCursor
		If BUEN_FIN = False Then laCapaShape = Nothing
		Return laCapaShape
	End Function

	''' <summary>
	''' Reads one record at offset from the layer's open stream. Returns Nothing when the layer is
	''' not open, the offset fails InterCerrado against 50 and the stream length minus 12, the
	''' geometry type is none of the three handled, or the type reader fails. offset is ByRef and
	''' moved past the record, so a loop can call this repeatedly to walk the file. The result takes
	''' Visible and Seleccionado from eseEle, and calculos runs only when the full geometry was
	''' read.
	''' </summary>
	Friend Function leeShapeBin(ByVal _miCapa As clsCapaShape, ByVal eseEle As clsGeoRectangulo,
								ByRef offset As Integer, ByVal bTambienDatos As Boolean) As clsShape

		Dim sapo As FileStream = _miCapa.oFileStream
		Dim miLength As Integer
		Dim seekMin As Integer
		Dim laFormaLeida As clsShape = Nothing
		' ESTO VALE PARA TODOS
		seekMin = 50  'las 100/2
		miLength = sapo.Length - 12
		If _miCapa.Abierto AndAlso InterCerrado(seekMin, offset, miLength) Then
			Select Case _miCapa.Tipo_Elemento
				Case funCapas.TipoFormas.Puntos
					laFormaLeida = leePunto(sapo, eseEle.IDE, offset, bTambienDatos)
				Case funCapas.TipoFormas.Poligonos
					laFormaLeida = leePoligono(sapo, eseEle.IDE, offset, bTambienDatos)
				Case funCapas.TipoFormas.Lineas
					laFormaLeida = leePolilinea(sapo, eseEle.IDE, offset, bTambienDatos)
			End Select
		End If
		If Not laFormaLeida Is Nothing Then
			laFormaLeida.Visible = eseEle.Visible
			laFormaLeida.Seleccionado = eseEle.Seleccionado
			If bTambienDatos Then laFormaLeida.calculos()
		End If
		Return laFormaLeida

	End Function
	''' <summary>
	''' Seeks to offset, checks the stored IDE against the expected one, reads X and Y and advances
	''' offset by 12. Any failure, including an IDE mismatch, returns Nothing and leaves offset
	''' unchanged.
	''' </summary>
	Private Function leePunto(ByVal fs As FileStream, ByVal IDE As Integer, ByRef offset As Integer,
							  ByVal bTambienDatos As Boolean) As clsShapePunto
		Dim buf(100) As Byte
		Dim elPunto As clsShapePunto = Nothing
		Dim IDE_leido As Integer
		Dim x, y As Single
		Try
			fs.Seek(offset, SeekOrigin.Begin)
			fs.Read(buf, 0, 4)
			IDE_leido = BitConverter.ToInt32(buf, 0)
			If IDE_leido <> IDE Then
				Err.Raise(-2147220971, "funShapesBin.leePunto", APLI_GENE_AVISO34)
			End If
			fs.Read(buf, 0, 4)
			x = BitConverter.ToSingle(buf, 0)
			fs.Read(buf, 0, 4)
			y = BitConverter.ToSingle(buf, 0)
			elPunto = New clsShapePunto(x, y) With {.IDE = IDE_leido}
			offset = offset + 12
		Catch ex As Exception
			elPunto = Nothing
		End Try
		Return elPunto
	End Function
	''' <summary>
	''' Reads a record written by escribePoligono. The IDE and bounding box are always read; parts
	''' and vertices only when bTambienDatos is set. Any error, including an IDE mismatch or a count
	''' out of range, returns Nothing and leaves offset unchanged.
	''' </summary>
	Private Function leePoligono(ByVal fs As FileStream, ByVal IDE As Integer, ByRef offset As Integer,
								 ByVal bTambienDatos As Boolean) As clsShapePoligono
		Dim buf(100) As Byte

		Dim elPoligono As clsShapePoligono = Nothing
		Dim offsets() As Integer
		Dim x, y As Single

		Dim i, k, IDE_leido, numOffsets, numVertices As Integer
		Dim laParte As clsShapePart
		numOffsets = 0
		numVertices = 0
		Try
			fs.Seek(offset, SeekOrigin.Begin)
			fs.Read(buf, 0, 4)
			IDE_leido = BitConverter.ToInt32(buf, 0)
			elPoligono = New clsShapePoligono With {.IDE = IDE_leido}
			If IDE_leido <> IDE Then Err.Raise(-2147220971, "funShapesBin.leePoligono", APLI_GENE_AVISO34)

			fs.Read(buf, 0, 4)
			elPoligono.xMin = BitConverter.ToSingle(buf, 0)
			fs.Read(buf, 0, 4)
			elPoligono.xMax = BitConverter.ToSingle(buf, 0)
			fs.Read(buf, 0, 4)
			elPoligono.yMin = BitConverter.ToSingle(buf, 0)
			fs.Read(buf, 0, 4)
			elPoligono.yMax = BitConverter.ToSingle(buf, 0)
			elPoligono.Make()
			If bTambienDatos Then
				fs.Read(buf, 0, 4)
				numOffsets = BitConverter.ToInt32(buf, 0)
				' Part and vertex counts are checked with InterCerrado against 1 to 10000 and 1 to
				' 10000000 before the array is sized, so a damaged count ends the read.
				If Not InterCerrado(1, numOffsets, 10000) Then Err.Raise(-2147220971, "funShapesBin.leePoligono", APLI_GENE_AVISO34)
				fs.Read(buf, 0, 4)
				numVertices = BitConverter.ToInt32(buf, 0)
				If Not InterCerrado(1, numVertices, 10000000) Then Err.Raise(-2147220971, "funShapesBin.leePoligono", APLI_GENE_AVISO34)
				' offsets gets one extra slot. After the loop i equals numOffsets, and the total
				' vertex count stored there marks the end of the last part. Example: starts 0, 4,
				' 9 with 12 vertices give vertex ranges 0-3, 4-8 and 9-11.
				ReDim offsets(numOffsets)
				For i = 0 To numOffsets - 1
					fs.Read(buf, 0, 4)
					offsets(i) = BitConverter.ToInt32(buf, 0)
				Next
				offsets(i) = numVertices
				For i = 0 To numOffsets - 1
					laParte = New clsShapePart(funCapas.TipoFormas.Poligonos) With {.IDE = i + 1}
					For k = offsets(i) To offsets(i + 1) - 1
						fs.Read(buf, 0, 4)
						x = BitConverter.ToSingle(buf, 0)
						fs.Read(buf, 0, 4)
						y = BitConverter.ToSingle(buf, 0)
						laParte.Add(New PointF(x, y))
					Next
					laParte.calculos()
					elPoligono.Add(laParte, 0)
				Next
			End If
			' Advances by the record size 28 + 4 × parts + 8 × vertices; when bTambienDatos is
			' False both counts stay 0 and only 28 is added.
			offset = offset + 28 + (numOffsets * 4) + (numVertices * 8)
		Catch ex As Exception
			elPoligono = Nothing
		End Try
		Return elPoligono
	End Function

	''' <summary>
	''' Same layout, checks and offset arithmetic as leePoligono, but builds a clsShapePolilinea
	''' whose parts are created as lines and added with the one-argument Add.
	''' </summary>
	Private Function leePolilinea(ByVal fs As FileStream, ByVal IDE As Integer, ByRef offset As Integer,
								  ByVal bTambienDatos As Boolean) As clsShapePolilinea
		Dim buf(100) As Byte
		Dim elPoligono As clsShapePolilinea = Nothing
		Dim offsets() As Integer
		Dim x, y As Single
		Dim i, k, IDE_leido, numOffsets, numVertices As Integer
		Dim laParte As clsShapePart
		numOffsets = 0
		numVertices = 0

		Try
			fs.Seek(offset, SeekOrigin.Begin)
			fs.Read(buf, 0, 4)
			IDE_leido = BitConverter.ToInt32(buf, 0)
			elPoligono = New clsShapePolilinea With {.IDE = IDE_leido}
			If IDE_leido <> IDE Then Err.Raise(-2147220971, "funShapesBin.leePolilinea", APLI_GENE_AVISO34)
			fs.Read(buf, 0, 4)
			elPoligono.xMin = BitConverter.ToSingle(buf, 0)
			fs.Read(buf, 0, 4)
			elPoligono.xMax = BitConverter.ToSingle(buf, 0)
			fs.Read(buf, 0, 4)
			elPoligono.yMin = BitConverter.ToSingle(buf, 0)
			fs.Read(buf, 0, 4)
			elPoligono.yMax = BitConverter.ToSingle(buf, 0)
			elPoligono.Make()
			If bTambienDatos Then
				fs.Read(buf, 0, 4)
				numOffsets = BitConverter.ToInt32(buf, 0)
				If Not InterCerrado(1, numOffsets, 10000) Then Err.Raise(-2147220971, "funShapesBin.leePolilinea", APLI_GENE_AVISO34)
				fs.Read(buf, 0, 4)
				numVertices = BitConverter.ToInt32(buf, 0)
				If Not InterCerrado(1, numVertices, 10000000) Then Err.Raise(-2147220971, "funShapesBin.leePolilinea", APLI_GENE_AVISO34)
				ReDim offsets(numOffsets)
				For i = 0 To numOffsets - 1
					fs.Read(buf, 0, 4)
					offsets(i) = BitConverter.ToInt32(buf, 0)
				Next
				offsets(i) = numVertices
				For i = 0 To numOffsets - 1
					laParte = New clsShapePart(funCapas.TipoFormas.Lineas) With {.IDE = i + 1}
					For k = offsets(i) To offsets(i + 1) - 1
						fs.Read(buf, 0, 4)
						x = BitConverter.ToSingle(buf, 0)
						fs.Read(buf, 0, 4)
						y = BitConverter.ToSingle(buf, 0)
						laParte.Add(New PointF(x, y))
					Next
					laParte.calculos()
					elPoligono.Add(laParte)
				Next
			End If
			offset = offset + 28 + numOffsets * 4 + numVertices * 8
		Catch ex As Exception
			elPoligono = Nothing
		End Try
		Return elPoligono
	End Function

End Module
