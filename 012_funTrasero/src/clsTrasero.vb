Option Explicit On

Imports funGene
Imports braraZo
Imports System.Data
Imports funGene.funExtensiones

Public Module funTablas

	Public sCampoFecha As String = APLI_TRASERO_ITEM_FECHA.ToUpperFirst
	Private sCampoSerie As String = APLI_TRASERO_ITEM_SERIE.ToUpperFirst
	Private sTotal As String = "TOTAL"

	Public Function cambiaSerieEnTabla(ByRef esaTabla As clsTabla, ByVal eseCampo As clsCampoGrid, ByVal esaSerie As clsSerieDatosTempo) As Boolean

		' Series columns are always named this prefix, an underscore and the series number
		' (for example "_3" for the third), both here and in serie2Campo, so the two must stay
		' in step.
		Dim miTabla As DataTable = esaTabla.Tabla
		Dim iRow, iRowUlti As Integer, totColu As Object
		Dim datosSerie() As Single

		' Obtengo los datos de la serie
		datosSerie = esaSerie.obtenerDatosVector
		' La fila dos pues es la primera posición la desconocida
		iRowUlti = datosSerie.Length - 1

		cambiaSerieEnTabla = False

		If esaTabla.existeCampo(eseCampo.Nombre) Then
			' Slot 0 of the series vector is never read. Value i goes to row i - 1, so a
			' vector of length 25 fills rows 0 to 23.
			For iRow = 1 To iRowUlti
				If datosSerie(iRow) = esaSerie.ValorNulo Then
					' Null values are written as an empty string so the cell shows blank.
					miTabla.Rows(iRow - 1)(eseCampo.Nombre) = ""
				Else
					miTabla.Rows(iRow - 1)(eseCampo.Nombre) = datosSerie(iRow)
				End If
			Next

			'Modifico la fila de totales.
			If esaTabla.HayFilaTotal Then
				If eseCampo.SeSuma Then
					' The total is computed after the data rows are rewritten, so it reflects
					' the new values.
					totColu = esaTabla.totalColu(eseCampo, True, 0)
					If Not totColu Is Nothing Then
						' After the loop iRow is iRowUlti + 1, so this writes row iRowUlti,
						' the row just below the data. In the 25-slot example that is row 24,
						' the totals row.
						miTabla.Rows(iRow - 1)(eseCampo.Nombre) = CSng(Math.Round(CType(totColu, Single), 3))
					End If
				End If
			End If

			cambiaSerieEnTabla = True

		End If

	End Function

	Public Function cargaSerieDesdeTabla(ByVal esaTabla As clsTabla, ByVal eseCampo As clsCampoGrid, ByRef esaSerie As clsSerieDatosTempo) As Boolean

		Dim miTabla As DataTable = esaTabla.Tabla
		Dim iRow, iRowUlti As Integer, dato As Object
		Dim datosSerie() As Single

		cargaSerieDesdeTabla = False

		Try

			' Obtengo los datos de la serie
			iRowUlti = esaTabla.Filas()
			' The totals row is excluded so that its value is never loaded as a data point.
			If esaTabla.HayFilaTotal Then iRowUlti = iRowUlti - 1

			' Sized one larger than the number of data rows because slot 0 stays empty and row
			' i lands in slot i + 1.
			ReDim datosSerie(iRowUlti)

			For iRow = 0 To iRowUlti - 1
				dato = miTabla.Rows(iRow)(eseCampo.Nombre)
				If dato IsNot Nothing Then
					If dato.ToString <> "" Then
						datosSerie(iRow + 1) = dato
					Else
						datosSerie(iRow + 1) = esaSerie.ValorNulo
					End If
				Else
					datosSerie(iRow + 1) = esaSerie.ValorNulo
				End If
			Next

			esaSerie.insertarDatosVector(datosSerie)

			cargaSerieDesdeTabla = True

		Catch ex As Exception

		End Try

	End Function

	Public Function cargaSeriesDesdeExcel(ByVal esaTablaEx As clsTabla, ByVal nombreHoja As String, ByVal nColIni As Integer) As ArrayList

		Dim vals(,) As Object
		Dim c As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
		Dim miSerie As clsSerieDatosTempo
		Dim miValor As Single
		Dim miDato As Object
		Dim iRow, iRowUlti As Integer
		Dim datosSerie() As Single
		Dim esaCampo As clsCampo

		cargaSeriesDesdeExcel = New ArrayList

		'Cargo los datos.
		If esaTablaEx IsNot Nothing Then

			'Pongo el cursor de espera
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

			' If the sheet cannot be read, the result is an empty list.
			If Excel2Tabla(esaTablaEx, nombreHoja, vals) Then
				Try
					iRowUlti = esaTablaEx.Filas
					If esaTablaEx.HayFilaTotal Then iRowUlti = iRowUlti - 1

					' Each series field takes the next spreadsheet column, starting at
					' nColIni, in the order of misCampos.
					For Each esaCampo In esaTablaEx.misCampos

						If TypeOf (esaCampo) Is clsCampoGrid Then

							If TypeOf (esaCampo.Contenido) Is clsSerieDatosTempo Then

								miSerie = esaCampo.Contenido

								ReDim datosSerie(iRowUlti)

								For iRow = 1 To iRowUlti

									' A cell that cannot be converted becomes a null value
									' instead of stopping the import.
									Try
										miDato = vals(iRow, nColIni)
										If miDato Is Nothing OrElse miDato Is "" Then
											miValor = miSerie.ValorNulo
										Else
											miValor = CSng(miDato)
										End If
									Catch e As Exception
										miValor = miSerie.ValorNulo
									End Try

									datosSerie(iRow) = miValor
								Next
								nColIni += 1
								miSerie.insertarDatosVector(datosSerie)

								cargaSeriesDesdeExcel.Add(miSerie)

								miSerie = Nothing

							End If
						End If
					Next
				Catch ex As Exception
					' Series already filled in before the failure keep their new data, but the
					' caller gets an empty list.
					cargaSeriesDesdeExcel.Clear()
				End Try
			End If

			System.Windows.Forms.Cursor.Current = c

		End If

	End Function

	''' <summary>
	''' Crea una tabla ordenada con series de datos para su uso en la aplicación ''COMOD''.
	''' </summary>
	''' <param name="sTitulo">Titulo de la tabla.</param>
	''' <param name="iTemporal">Interface que informará de las características de la tabla a generar</param>
	''' <param name="misSeries">Lista con series a añadir(puede ser vacía)</param>
	''' <param name="bConFilaTotal">Para introducir una fila total al final de la tabla</param>
	''' <param name="sUnis">Unidades generales de las series(ejemplo: m3)</param>
	''' <returns>Nueva tabla</returns>
	''' <remarks></remarks>
	Public Function creaTablaConSeriesTempo( _
		ByVal sTitulo As String, _
		ByVal iTemporal As funDeclara.ITratamientoTempo, _
		ByVal misSeries As ArrayList, _
		ByVal bConFilaTotal As Boolean, _
		ByVal sUnis As String) As clsTabla

		Dim esaTabla As clsTabla = Nothing
		Dim eseCampo As clsCampoGrid
		Dim esaFecha As Date
		Dim miFila As DataRow
		Dim miSerie As clsSerieDatosTempo
		Dim iSerie As Integer, iCampo As Integer
		Dim nIntervalos As Integer = funTrasero.numeroIntervalos(iTemporal)
		Dim nSeries As Integer
		Dim Total As Object
		Dim Valor As Single
		Dim sFormato As String

		' Returns Nothing when the interface or list is missing or the title is blank.
		If iTemporal IsNot Nothing And misSeries IsNot Nothing And sTitulo.Trim.Length > 0 Then

			sFormato = iTemporal.FormatoFecha

			esaTabla = New clsTabla(New System.Data.DataTable(sTitulo), 1)
			esaTabla.Titulo = sTitulo
			esaTabla.Tag = sUnis
			'Campos corresondientes a la tabla general de datos
			'Identificador
			eseCampo = New clsCampoGrid
			eseCampo.Nombre = "ID"
			eseCampo.TipoOleDB = OleDb.OleDbType.Integer
			eseCampo.PermiteNulo = True
			eseCampo.Titulo = ""
			eseCampo.Alineacion = HorizontalAlignment.Right
			eseCampo.Ancho = 30
			esaTabla.addCampo(eseCampo)
			'Fecha
			eseCampo = New clsCampoGrid
			eseCampo.Nombre = sCampoFecha
			eseCampo.TipoOleDB = OleDb.OleDbType.WChar
			' The date column is as wide as the date format string, or as the total row's label.
			eseCampo.Tamaño = Math.Max(sFormato.Length, sTotal.Length)
			eseCampo.PermiteNulo = True
			eseCampo.Titulo = sCampoFecha
			eseCampo.Alineacion = HorizontalAlignment.Center
			eseCampo.Ancho = 70
			eseCampo.ParaEjeTemporal = True
			esaTabla.addCampo(eseCampo)

			iCampo = 0
			For Each miSerie In misSeries

				iCampo += 1
				eseCampo = serie2Campo(miSerie, iCampo)
				esaTabla.addCampo(eseCampo)

			Next

			nSeries = iCampo

			esaFecha = iTemporal.FechaInicio

			' Series values are read by 1-based interval index, from 1 to nIntervalos.
			For iSerie = 1 To nIntervalos

				miFila = esaTabla.nuevaFila()
				miFila("ID") = iSerie
				miFila(sCampoFecha) = Format(esaFecha, sFormato)

				For iCampo = 1 To nSeries
					Valor = CType(misSeries(iCampo - 1), clsSerieDatosTempo)(iSerie)
					' Cells holding -9999 are left unset instead of being stored.
					If Valor <> VALOR_NULO Then
						' OJO !!! En la tabla del campo de la serie se pone en minúsculas para evitar
						' Problemas con el nombre del campo al bajar la tabla completa.
						miFila(sCampoSerie & "_" & iCampo.ToString) = Valor
					End If
				Next

				esaTabla.addFila(miFila)
				miFila = Nothing

				'Incremento la fecha
				esaFecha = DateAdd(intervaloFecha(iTemporal.TratamientoTemporal), iTemporal.Intervalo, esaFecha)
			Next

			'Fila TOTAL(opcional)
			If bConFilaTotal Then
				' Built before being added, so totalColu sums only the data rows.
				miFila = esaTabla.nuevaFila(False)
				miFila(sCampoFecha) = sTotal
				For Each eseCampo In esaTabla.camposTabla(False)
					If eseCampo.SeSuma Then
						Total = esaTabla.totalColu(eseCampo, True, 0)
						If Total IsNot Nothing Then
							Valor = Math.Round(CType(Total, Single), 3)
							miFila(eseCampo.Nombre) = Valor
							If eseCampo.Ocultable Then
								' Columns from serie2Campo are not Ocultable, so only other
								' summed columns can be hidden here, when their total is not
								' positive and they are not highlighted.
								eseCampo.Visible = (Valor > 0) Or eseCampo.Resaltado
							End If
						End If
					End If
				Next
				esaTabla.addFila(miFila)
				miFila = Nothing
			End If

			' Set only after the totals row exists, so code that reads HayFilaTotal always
			' finds that row.
			esaTabla.HayFilaTotal = bConFilaTotal
		End If

		Return esaTabla

	End Function

	Public Function creaTablaConSeriesXY(ByVal listaSeries As List(Of clsSerieDatosXY), Optional nPrecision As Integer = 5) As DataTable

		Dim listaX As New List(Of String())
		Dim matrizX() As Single
		Dim matrizY() As Single
		Dim bBusca As Boolean = False
		Dim miTabla As DataTable = New DataTable("Tabla")
		Dim iX As Integer, iSerie As Integer, indexA As Integer
		Dim esaSerie As clsSerieDatosXY
		Dim X_template() As String

		Try

			iSerie = 0
			indexA = 0
			For Each esaSerie In listaSeries
				indexA += 1

				iX = esaSerie.NumeroDatos
				ReDim matrizX(iX)
				ReDim matrizY(iX)

				'Obtengo los datos.
				esaSerie.obtenerDatosVector(matrizX, matrizY)
				'Recorro todos los datos buscando el elemento X
				For iX = 1 To matrizX.GetUpperBound(0)
					' Each entry holds X in slot 0 and the Y of series k in slot k. Slots for
					' series without that X stay Nothing.
					bBusca = True
					For Each X_template In listaX

						' Two X values share a row when their difference rounds to zero at
						' nPrecision decimals. With nPrecision 5, 1.000001 and 1.0 match. A
						' repeated X within one series overwrites the earlier Y.
						If Not Math.Round(X_template(0).ToNumber - matrizX(iX), nPrecision) <> 0 Then ' Mucho mejor returndear que Abs!
							bBusca = False
							X_template(indexA) = matrizY(iX).ToString
							Exit For
						End If

					Next

					' Si llega a este punto puede ser que no haya leído ningun elemento X o que
					' de los leidos no exista ninguno que coincida, por tanto si bBusca = True se coloca
					' el elemento X en la lista
					If bBusca Then
						X_template = New String(listaSeries.Count) {}
						X_template(0) = matrizX(iX).ToString
						X_template(indexA) = matrizY(iX).ToString
						listaX.Add(X_template)
					End If

				Next

			Next

			'Creo y rellAno la tabla.
			'Creo las columnnas
			miTabla = creaTablaConSeriesXYAux(listaSeries, listaX, nPrecision)

		Catch ex As Exception
			' Any failure returns Nothing instead of a partial table.
			miTabla = Nothing
		End Try

		Return miTabla

	End Function

	''' <summary>
	''' Crea una tabla con las series Y1, Y2, Y3...Yn con la rejilla X común para todas.
	''' </summary>
	''' <param name="listaSeries">Lista de series X, Y a representar</param>
	''' <param name="nPrecision">Precision del X para decidir cuándo discrepan</param>
	''' <returns>DataTable</returns>
	''' <remarks></remarks>
	Public Function creaTablaConSeriesXYOrdenadas(ByVal listaSeries As List(Of clsSerieDatosXY), Optional nPrecision As Integer = 5) As DataTable

		Dim listaX As New List(Of String())
		Dim matrizX() As Single
		Dim matrizY() As Single
		Dim bBusca As Boolean = False
		Dim miTabla As DataTable = New DataTable("Tabla")
		Dim iX As Integer, iSerie As Integer, indexA As Integer
		Dim esaSerie As clsSerieDatosXY
		Dim X_template() As String

		Try

			iSerie = 0
			indexA = 0
			For Each esaSerie In listaSeries
				indexA += 1

				iX = esaSerie.NumeroDatos
				ReDim matrizX(iX)
				ReDim matrizY(iX)

				'Obtengo los datos.
				esaSerie.obtenerDatosVector(matrizX, matrizY)
				'Recorro todos los datos buscando el elemento X
				For iX = 1 To matrizX.GetUpperBound(0)
					bBusca = True
					' Points of the first series are never merged, so a duplicate X within it
					' gives a separate row. Later series are matched against all rows.
					If indexA <> 1 Then
						For Each X_template In listaX

							If Not Math.Round(X_template(0).ToNumber - matrizX(iX), nPrecision) <> 0 Then ' Mucho mejor returndear que Abs!
								bBusca = False
								X_template(indexA) = matrizY(iX).ToString
								Exit For
							End If

						Next
					End If

					If bBusca Then
						X_template = New String(listaSeries.Count) {}
						X_template(0) = matrizX(iX).ToString
						X_template(indexA) = matrizY(iX).ToString
						listaX.Add(X_template)
					End If

				Next

			Next

			miTabla = creaTablaConSeriesXYAux(listaSeries, listaX, nPrecision)

		Catch ex As Exception
			miTabla = Nothing
		End Try

		Return miTabla

	End Function


	Private Function creaTablaConSeriesXYAux(ByVal listaSeries As List(Of clsSerieDatosXY), ByVal laListaX As List(Of String()), ByVal nPrecision As Integer) As DataTable

		Dim miTabla As DataTable = New DataTable("Tabla")
		Dim miComparador As comparadorMatrices
		Dim eseCampo As DataColumn
		Dim miFila As DataRow
		Dim iSerie As Integer
		Dim esaSerie As clsSerieDatosXY
		Dim X_template() As String

		miComparador = New comparadorMatrices
		' Sorting is done before the columns are built. Rows are then added in ascending X
		' order.
		laListaX.Sort(miComparador)

		Try
			'Creo las columnnas
			eseCampo = New DataColumn("X", GetType(Single))
			miTabla.Columns.Add(eseCampo)
			eseCampo = Nothing
			iSerie = 0
			For Each esaSerie In listaSeries
				iSerie += 1
				' Y columns are strings so that missing points stay empty. The header shows
				' the series name.
				eseCampo = New DataColumn("Y" & iSerie.ToString, GetType(String))
				eseCampo.Caption = esaSerie.Nombre
				eseCampo.MaxLength = 50
				miTabla.Columns.Add(eseCampo)
				eseCampo = Nothing
			Next

			'Relleno las filas de la tabla y las ordeno
			For Each X_template In laListaX
				miFila = miTabla.NewRow
				miFila("X") = X_template(0)
				For iSerie = 1 To X_template.GetUpperBound(0)
					miFila("Y" & iSerie.ToString) = X_template(iSerie)
				Next
				miTabla.Rows.Add(miFila)
				miFila = Nothing
			Next

		Catch ex As Exception
			miTabla = Nothing
		End Try

		Return miTabla

	End Function

	''' <summary>
	''' Mete una serie en una tabla
	''' </summary>
	''' <param name="esaTabla">Tabla</param>
	''' <param name="esaSerie">Serie contenido del nuevo campo</param>
	''' <returns>True si la introducción es OK</returns>
	''' <remarks></remarks>
	Public Function meteSerieEnTabla(ByRef esaTabla As clsTabla, esaSerie As clsSerieDatosTempo, ByVal nID As Integer) As Boolean

		Dim eseCampo As clsCampoGrid = serie2Campo(esaSerie, nID)
		Dim iDato, iDatoUlti As Integer
		Dim datosSerie() As Single
		Dim datosTabla() As Object

		'Obtengo los datos del vector de la serie temporal y preparo un vector OBJETO
		' para meter los datos en la nueva columna
		datosSerie = esaSerie.obtenerDatosVector
		iDatoUlti = datosSerie.Length - 1
		ReDim datosTabla(iDatoUlti)
		' Slot 0 is left Nothing, and slot i holds series value i, with nulls as an empty
		' string.
		For iDato = 1 To iDatoUlti
			If datosSerie(iDato) = esaSerie.ValorNulo Then
				datosTabla(iDato) = ""
			Else
				datosTabla(iDato) = datosSerie(iDato)
			End If
		Next

		Return esaTabla.addColumna(eseCampo, datosTabla)

	End Function

	''' <summary>
	''' Comprueba que no exista el nombre de la serie entre los del almacen de colectores
	''' </summary>
	''' <param name="sNombreSerie">Nombre de la serie</param>
	''' <returns>True/False si exusta o no</returns>
	''' <remarks></remarks>
	Public Function nombreSerieOK(ByVal sNombreSerie As String, ByRef esaTabla As clsTabla) As Boolean

		Dim eseCampo As clsCampo

		For Each eseCampo In esaTabla.misCampos
			' The check ignores case and compares against both the column name and the alias.
			' True means the name is free.
			If sNombreSerie.ToUpper = eseCampo.Nombre.ToUpper Or sNombreSerie.ToUpper = eseCampo.MiAlias.ToUpper Then
				Return False
			End If
		Next

		Return True

	End Function

	Public Function quitaSerieDeTabla(ByRef esaTabla As clsTabla, eseCampo As clsCampo) As Boolean

		Return esaTabla.removeColumna(eseCampo.Nombre)

	End Function

	Public Function serie2Campo(ByVal miSerie As clsSerieDatosTempo, ByVal nId As Integer) As clsCampoGrid

		Dim miCampo As clsCampoGrid

		miCampo = New clsCampoGrid

		miCampo.Nombre = sCampoSerie & "_" & nId.ToString
		' OJO! el nombre del campo en la tabla es sCampoSerie sin más, en la instancia del objeto de la serie es el alias.
		' Con esto pretendo tener todas las series en minúsculas siempre para evitar problemas con Oracle.
		miCampo.MiAlias = miSerie.Nombre
		miCampo.TipoOleDB = OleDb.OleDbType.Single
		miCampo.ID = nId
		miCampo.Alineacion = HorizontalAlignment.Right
		miCampo.SeSuma = True
		' The totals behaviour comes from the series value type, cast to Byte.
		miCampo.TipoTotalizacion = CType(miSerie.TipoValor, Byte)
		miCampo.PermiteNulo = True
		miCampo.Titulo = miSerie.Nombre & "|(" & miSerie.Unidades & ")"
		miCampo.AutoSize = 1
		' Keeps series columns visible even when their total is zero.
		miCampo.Ocultable = False
		miCampo.Contenido = miSerie
		' Formato
		miCampo.Formato = "0.00"
		' Califico para datos
		miCampo.ParaDatos = True
		miCampo.HayCambios = True

		Return miCampo

	End Function


End Module

Public Class comparadorMatrices
	Implements IComparer(Of String())

	Public Function Compare(ByVal x() As String, ByVal y() As String) As Integer Implements IComparer(Of String()).Compare

		Dim valorX As Double
		Dim valorY As Double

		' Equal numeric X values return 0. A non-numeric X sorts before any numeric X, and
		' non-numeric X values are ordered among themselves as text.
		If IsNumeric(x(0)) And IsNumeric(y(0)) Then
			valorX = CDbl(x(0))
			valorY = CDbl(y(0))
			Return valorX.CompareTo(valorY)
		End If
		If IsNumeric(x(0)) Then Return 1
		If IsNumeric(y(0)) Then Return -1

		Return String.Compare(x(0), y(0), StringComparison.Ordinal)

	End Function

End Class
