' Helpers for a water-network graph: predicates that decide which node and arc types are accepted
' and how arcs may connect, a factory for the vertex marker symbol, loaders that fill a graph's
' time series from database tables, and the type enumerations these rely on.
' restriccionVistaEnMove and restriccionVistaEnUp only inspect an element and, for arcs, its end
' nodes. Both TablaTempoLee loaders clear the graph's series first and then call
' TablaTempoLee_1_AUX, which turns each table column into one series. The results are then
' attached to the graph as temporal or calibration series.
Imports System.Data.OleDb
Imports funGene

Partial Public Module funGrafos

    ''' <summary>
    ''' True for three point kinds (Aportacion, Evaporacion, Sondeo) and for the five arc kinds that
    ''' have their own case in restriccionVistaEnUp. Every term is evaluated, since Or does not
    ''' short-circuit.
    ''' </summary>
    Public Function restriccionVistaEnMove(ByVal eseEleAux As clsGrafoEle) As Boolean
        Return eseEleAux.TipoNodo = TipoNodos.Aportacion Or eseEleAux.TipoNodo = TipoNodos.Evaporacion Or eseEleAux.TipoNodo = TipoNodos.Sondeo Or eseEleAux.TipoArco = TipoArcos.Conduccion Or eseEleAux.TipoArco = TipoArcos.Toma Or eseEleAux.TipoArco = TipoArcos.Toma_ecologica Or eseEleAux.TipoArco = TipoArcos.Conduccion_rio Or eseEleAux.TipoArco = TipoArcos.Descarga_natural
    End Function

    Public Function restriccionVistaEnUp(ByVal eseEleAux As clsGrafoEle, ByVal miNodoIni As clsGrafoEleNodo, ByVal miNodoFin As clsGrafoEleNodo) As Boolean
        Dim restriccion As Boolean = False

        ' For point elements, the three attachable kinds need a start node, so an Aportacion with
        ' miNodoIni Nothing gives False; any other point kind is accepted.
        If eseEleAux.TipoBase = funCapas.TipoFormas.Puntos Then
            Select Case eseEleAux.TipoNodo
                Case TipoNodos.Aportacion, TipoNodos.Evaporacion, TipoNodos.Sondeo
                    restriccion = Not (miNodoIni Is Nothing)
                Case Else
                    restriccion = True
            End Select
        Else
            ' An arc with no start node, no end node, or the same node at both ends is rejected
            ' before any type check.
            If miNodoIni Is miNodoFin OrElse miNodoIni Is Nothing OrElse miNodoFin Is Nothing Then Return False

            Select Case eseEleAux.TipoArco
                Case TipoArcos.Conduccion
                    ' A Conduccion ending on a valve is accepted only while that valve's
                    ' soyElementoFinArco returns False; any other end node must report
                    ' soyProduccion or be a Nodo_final.
                    If miNodoFin.TipoNodo = TipoNodos.Valvula Then
                        restriccion = Not miNodoFin.soyElementoFinArco()
                    Else
                        restriccion = miNodoFin.soyProduccion() Or miNodoFin.TipoNodo = TipoNodos.Nodo_final
                    End If
                Case TipoArcos.Conduccion_rio
                    restriccion = miNodoFin.soyProduccion() Or miNodoFin.TipoNodo = TipoNodos.Nodo_final
                    ' This runs after the previous line, so an Acuifero end is rejected even when
                    ' its soyProduccion returns True.
                    restriccion = restriccion AndAlso miNodoFin.TipoNodo <> TipoNodos.Acuifero
                Case TipoArcos.Toma
                    restriccion = miNodoFin.soyDemanda()
                Case TipoArcos.Toma_ecologica
                    restriccion = miNodoFin.TipoNodo = TipoNodos.Caudal_ecologico
                Case TipoArcos.Descarga_natural
                    ' The only case that checks the start node: the arc must leave an Acuifero and
                    ' reach one of five node kinds, so Acuifero to Presa gives True and Presa to
                    ' Acuifero gives False.
                    restriccion = miNodoIni.TipoNodo = TipoNodos.Acuifero AndAlso (miNodoFin.TipoNodo = TipoNodos.Acuifero Or miNodoFin.TipoNodo = TipoNodos.Humedal Or miNodoFin.TipoNodo = TipoNodos.Presa Or miNodoFin.TipoNodo = TipoNodos.Nodo Or miNodoFin.TipoNodo = TipoNodos.Caudal_ecologico)
                ' Normal, Conduccion_obligatoria, Nulo and any other arc code are rejected.
                Case Else
                    restriccion = False
            End Select
        End If

        Return restriccion
    End Function

    ''' <summary>
    ''' Draws a 12-pixel bitmap holding a circle with a blue-to-light-blue diagonal gradient, inset
    ''' one pixel so it is 10 by 10, and wraps the bitmap in a clsSimbolo. The PictureBox only holds
    ''' the image while it is drawn. The brush and Graphics are disposed before the image is handed
    ''' over.
    ''' </summary>
    Public Function simboloVertice() As funGDI.clsSimbolo
        Dim miPicture As PictureBox
        Dim miSimbolo As funGDI.clsSimbolo
        Dim tamano As Integer = 12
        Dim miBrocha As Brush
        Dim g As Graphics

        miBrocha = New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(tamano, tamano), Color.Blue, Color.LightBlue)

        miPicture = New PictureBox
        miPicture.Width = tamano
        miPicture.Height = tamano
        miPicture.Image = New Bitmap(miPicture.Width, miPicture.Height)

        g = Graphics.FromImage(miPicture.Image)
        g.FillEllipse(miBrocha, 1, 1, tamano - 2, tamano - 2)
        g.Dispose()
        miBrocha.Dispose()

        miSimbolo = New funGDI.clsSimbolo(0, "", 250, Color.Gray.ToArgb, tamano, False, -16777216, -1)
        miSimbolo.MiImagen = miPicture.Image
        miPicture.Dispose()

        Return miSimbolo
    End Function

    ''' <summary>
    ''' APORTA and DEMANDA columns become temporal series and CALIBRA columns become calibration
    ''' series. IDE is numbered 1, 2, 3 within each table, so the numbering restarts for every
    ''' table. Each array slot is cleared after hand-off, so this routine keeps no reference.
    ''' Returns False whatever was loaded.
    ''' </summary>
    Private Function TablaTempoLee_1(ByVal miConexion As OleDbConnection, ByRef eseGrafo As clsCapaGrafo) As Boolean
        eseGrafo.iniciaSeries()

        Dim criterio As String = "SELECT * FROM APORTA;"
        Dim i As Integer
        Dim series() As funTrasero.clsSerieDatosTempo = TablaTempoLee_1_AUX(miConexion, criterio, funTrasero.funDeclara.Tipo_Serie_Temporal.Aportaciones, eseGrafo)

        If series IsNot Nothing AndAlso series.Length > 0 Then
            For i = 0 To series.Length - 1
                CType(series(i), clsGeoPunto).IDE = i + 1
                eseGrafo.AddSerieTempo(series(i))
                series(i) = Nothing
            Next
        End If

        criterio = "SELECT * FROM DEMANDA;"
        series = TablaTempoLee_1_AUX(miConexion, criterio, funTrasero.funDeclara.Tipo_Serie_Temporal.Demandas, eseGrafo)
        If series IsNot Nothing AndAlso series.Length > 0 Then
            For i = 0 To series.Length - 1
                CType(series(i), clsGeoPunto).IDE = i + 1
                eseGrafo.AddSerieTempo(series(i))
                series(i) = Nothing
            Next
        End If

        criterio = "SELECT * FROM CALIBRA;"
        series = TablaTempoLee_1_AUX(miConexion, criterio, funTrasero.funDeclara.Tipo_Serie_Temporal.Otra, eseGrafo)
        If series IsNot Nothing AndAlso series.Length > 0 Then
            For i = 0 To series.Length - 1
                CType(series(i), clsGeoPunto).IDE = i + 1
                eseGrafo.AddSerieCali(series(i))
                series(i) = Nothing
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Turns each column of the query result into one series named after the column, with type
    ''' eseTipo and the graph's units. Returns Nothing when SacaTabla gives no table, and an empty
    ''' array when the table has no columns.
    ''' </summary>
    Private Function TablaTempoLee_1_AUX(ByVal miConexion As OleDbConnection, ByVal criterio As String, ByVal eseTipo As funTrasero.funDeclara.Tipo_Serie_Temporal, ByVal eseGrafo As clsCapaGrafo) As funTrasero.clsSerieDatosTempo()
        Dim miFila As DataRow
        Dim nCol, nFila As Integer
        Dim miColumna As DataColumn
        Dim series() As funTrasero.clsSerieDatosTempo
        Dim miTabla As DataTable = funADO.SacaTabla(miConexion, criterio)
        Dim numFilas As Integer
        Dim datos()() As Single
        Dim valor As Single

        If miTabla IsNot Nothing Then
            numFilas = miTabla.Rows.Count
            ReDim series(miTabla.Columns.Count - 1)
            ReDim datos(miTabla.Columns.Count - 1)

            nCol = 0
            For Each miColumna In miTabla.Columns
                series(nCol) = New funTrasero.clsSerieDatosTempo(miColumna.ColumnName, eseGrafo) With {
                    .TipoSerieTemporal = eseTipo,
                    .Unidades = eseGrafo.Unidad,
                    .TipoValor = 1
                }
                ' New Single(numFilas) sets the upper bound, so with 3 rows each vector has length
                ' 4: positions 1 to 3 hold the rows in order and position 0 stays 0.
                datos(nCol) = New Single(numFilas) {}
                nCol += 1
            Next

            nFila = 1
            For Each miFila In miTabla.Rows
                nCol = 0
                For Each miColumna In miTabla.Columns
                    ' Database nulls are stored as -9999, so each vector keeps one slot per row.
                    valor = If(IsDBNull(miFila(miColumna)), -9999.0F, CSng(miFila(miColumna)))
                    datos(nCol)(nFila) = valor
                    nCol += 1
                Next
                nFila += 1
            Next

            For nCol = 0 To series.Length - 1
                series(nCol).insertarDatosVector(datos(nCol))
            Next

            Return series
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Every column of SERIES is read with no type. LISTA_SERIES rows, in IDE order, then choose
    ''' which columns to keep. The row whose CAMPO equals a column name sets that series' IDE from
    ''' ORDEN and sets its name, type and units. TIPO "CL" sends it to the calibration list and any
    ''' other value to the temporal list. Columns with no matching row are never added to the graph.
    ''' </summary>
    Private Function TablaTempoLee_2(ByVal miConexion As OleDbConnection, ByRef eseGrafo As clsCapaGrafo) As Boolean
        eseGrafo.iniciaSeries()

        Dim criterio As String = "SELECT * FROM SERIES;"
        Dim miFila As DataRow
        Dim miSerie As funTrasero.clsSerieDatosTempo
        Dim series() As funTrasero.clsSerieDatosTempo = TablaTempoLee_1_AUX(miConexion, criterio, funTrasero.funDeclara.Tipo_Serie_Temporal.Ninguna, eseGrafo)

        criterio = "SELECT * FROM LISTA_SERIES ORDER BY IDE;"
        Dim miTabla As DataTable = funADO.SacaTabla(miConexion, criterio)
        Dim i As Integer
        Dim campo, tipo As String

        For Each miFila In miTabla.Rows
            campo = miFila("CAMPO").ToString
            For i = 0 To series.Length - 1
                miSerie = series(i)
                If miSerie IsNot Nothing AndAlso CType(miSerie, clsGeoPunto).Nombre = campo Then
                    CType(miSerie, clsGeoPunto).IDE = CInt(miFila("ORDEN"))
                    CType(miSerie, clsGeoPunto).Nombre = miFila("NOMBRE").ToString
                    miSerie.TipoSerieTemporal = CInt(miFila("TIPO_SERIE"))
                    miSerie.Unidades = miFila("UNIDADES").ToString
                    tipo = miFila("TIPO").ToString
                    If tipo = "CL" Then
                        eseGrafo.AddSerieCali(miSerie)
                    Else
                        eseGrafo.AddSerieTempo(miSerie)
                    End If
                    ' Clearing the slot stops a later row with the same CAMPO from matching a
                    ' series already attached; Exit For means each row uses only its first match.
                    series(i) = Nothing
                    Exit For
                End If
            Next
        Next

        Return False
    End Function

    ''' <summary>
    ''' Accepts every TipoArcos member except Nulo; any other integer cast to the enum gives False.
    ''' </summary>
    Public Function tipoArcoValido(ByVal nTipoArco As TipoArcos) As Boolean
        If nTipoArco = TipoArcos.Normal Or nTipoArco = TipoArcos.Conduccion Or nTipoArco = TipoArcos.Conduccion_obligatoria Or nTipoArco = TipoArcos.Conduccion_rio Or nTipoArco = TipoArcos.Toma Or nTipoArco = TipoArcos.Toma_ecologica Or nTipoArco = TipoArcos.Descarga_natural Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Gives False for Nulo, Manantial and any integer that matches no member.
    ''' </summary>
    Public Function tipoNodoValido(ByVal nTipoNodo As TipoNodos) As Boolean
        If nTipoNodo = TipoNodos.Acuifero Or nTipoNodo = TipoNodos.Aportacion Or nTipoNodo = TipoNodos.Arqueta Or nTipoNodo = TipoNodos.Caudal_ecologico Or nTipoNodo = TipoNodos.Central_hidroelectrica Or nTipoNodo = TipoNodos.Demanda Or nTipoNodo = TipoNodos.Demanda_agricola Or nTipoNodo = TipoNodos.Demanda_industrial Or nTipoNodo = TipoNodos.Demanda_urbana Or nTipoNodo = TipoNodos.Deposito Or nTipoNodo = TipoNodos.Depuradora Or nTipoNodo = TipoNodos.Desaladora Or nTipoNodo = TipoNodos.Evaporacion Or nTipoNodo = TipoNodos.Humedal Or nTipoNodo = TipoNodos.Nodo Or nTipoNodo = TipoNodos.Nodo_final Or nTipoNodo = TipoNodos.Planta_tratamiento Or nTipoNodo = TipoNodos.Potabilizadora Or nTipoNodo = TipoNodos.Presa Or nTipoNodo = TipoNodos.Valvula Or nTipoNodo = TipoNodos.Sondeo Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Arc codes start at 100, and every node code below stays under 100, so an arc code and a node
    ''' code never coincide.
    ''' </summary>
    Public Enum TipoArcos As Integer
        Nulo = 100
        Normal = 101
        Conduccion = 102
        Conduccion_obligatoria = 103
        Conduccion_rio = 104
        Toma = 120
        Toma_ecologica = 121
        Descarga_natural = 130
    End Enum

    ''' <summary>
    ''' The numbering has gaps, so a code must be compared against members rather than used as a
    ''' dense index.
    ''' </summary>
    Public Enum TipoNodos As Integer
        Nulo = 0
        Nodo = 1
        Presa = 2
        Acuifero = 3
        Humedal = 4
        Aportacion = 10
        Evaporacion = 12
        Demanda = 20
        Demanda_agricola = 21
        Demanda_urbana = 22
        Demanda_industrial = 23
        Caudal_ecologico = 24
        Central_hidroelectrica = 25
        Desaladora = 30
        Potabilizadora = 31
        Depuradora = 32
        Deposito = 33
        Arqueta = 34
        Planta_tratamiento = 35
        Valvula = 40
        Sondeo = 50
        Manantial = 51
        Nodo_final = 99
    End Enum

End Module
