Imports funGene.funMates
Imports funGene.funTipos
<Serializable()> _
Public Class clsTabla
    Private nID As Integer 'identificador (no confundir con los usados dentro de la tabla)
    Private miTabla As DataTable
    Private miArchivo As clsArchivo
    Private bAbierto As Boolean 'al menos existe la tabla de datos y los campos internos
    Private miTitulo As String
    Private sAlias As String
    Private sDescripcion As String
    Private bVisible As Boolean = True 'para tablas que contengan datos temporales (informantes)
    <Xml.Serialization.XmlArrayItem("Campo", GetType(clsCampo))> _
     <Xml.Serialization.XmlArray("MisCampos")> Public misCampos As ArrayList
    Private oContenido As Object
    Private oTag As Object
    Private _campoID As String
    Private bHayFilaTotal As Boolean = False
    Private numFijos As Integer 'campos internos fijos (rec_no y s y l)

    <xml.Serialization.XmlIgnore()> _
    ReadOnly Property campoRecNo() As String
        Get
            Return _campoRecNo
        End Get
    End Property
    <xml.Serialization.XmlIgnore()> _
    ReadOnly Property campoArea() As String
        Get
            Return _campoArea
        End Get
    End Property
    <xml.Serialization.XmlIgnore()> _
    ReadOnly Property campoLongitud() As String
        Get
            Return _campoLargo
        End Get
    End Property
    <xml.Serialization.XmlIgnore()> _
    Public Property Abierta() As Boolean
        Get
            Return bAbierto
        End Get
        Protected Set(ByVal value As Boolean)
            bAbierto = value
        End Set
    End Property
    Public Property Archivo() As clsArchivo
        Get
            Return miArchivo
        End Get
        Set(ByVal valo As clsArchivo)
            miArchivo = valo
        End Set
    End Property
    Public Property campoID() As String
        Get
            Return _campoID
        End Get
        Set(ByVal value As String)
            ' An unknown or non-numeric field name is ignored without error, and the previous
            ' campoID stays.
            Dim f As clsCampo = buscaCampo(value)
            If f IsNot Nothing Then 'si lo reconoce
                If f.SoyNumerico Then 'y ademas es numerico
                    _campoID = value
                End If
            End If
        End Set
    End Property
    Property CamposFijos() As Integer
        Get
            Return numFijos
        End Get
        Set(ByVal value As Integer) 'no admitimos mdts. > 3 ids
            ' The value is clamped to 1..3. For example, 5 becomes 3 and 0 becomes 1.
            numFijos = fMax(1, fMin(value, 3)) '1..3
        End Set
    End Property
    <xml.Serialization.XmlIgnore()> _
    Public Property Contenido() As Object
        Get
            Return oContenido
        End Get
        Set(ByVal valorObjeto As Object)
            oContenido = valorObjeto
        End Set
    End Property
    Public Function Columnas() As Integer 'devuelve numero de columnas VISIBLES
        If bAbierto Then
            ' misCampos also holds the internal fields, so they are subtracted to count only the
            ' data columns.
            Return misCampos.Count - CamposFijos
        Else
            Return 0
        End If
    End Function
    Public Function Filas() As Integer 'devuelve numero de filas
        If bAbierto Then
            Return miTabla.Rows.Count
        Else
            Return 0
        End If
    End Function

    Public Property Descripcion() As String
        Get
            Return sDescripcion
        End Get
        Set(ByVal value As String)
            sDescripcion = value
        End Set
    End Property
    Public Property HayFilaTotal() As Boolean
        Get
            Return bHayFilaTotal
        End Get
        Set(ByVal valor As Boolean)
            bHayFilaTotal = valor
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return nID
        End Get
        Set(ByVal value As Integer)
            nID = value
        End Set
    End Property
    Public Property MiAlias() As String
        Get
            Return sAlias
        End Get
        Set(ByVal value As String)
            sAlias = value
        End Set
    End Property
    <xml.Serialization.XmlIgnore()> _
    Public Property Nombre() As String
        Get
            Return miTabla.TableName
        End Get
        Set(ByVal value As String)
            Dim preTabla As String = miTabla.TableName
            Try
                miTabla.TableName = value
            Catch ex As Exception
                ' If the rename throws, the previous name is kept. Alias and title take the table
                ' name only while they are still empty.
                miTabla.TableName = preTabla 'no se ha podido, volvemos atras
            End Try
            If sAlias = "" Then
                sAlias = miTabla.TableName
            End If
            If miTitulo = "" Then
                miTitulo = miTabla.TableName
            End If
        End Set
    End Property
    Property Tabla() As DataTable
        Get
            If bAbierto Then
                Return miTabla
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As DataTable) 'cuidado con la asignacion de objetos.
            ' A copy is stored, so later changes to the passed table do not reach this one.
            ' bAbierto and misCampos are not updated here.
            miTabla = value.Copy
        End Set
    End Property
    <xml.Serialization.XmlIgnore()> _
    Public Property Tag() As Object
        Get
            Return oTag
        End Get
        Set(ByVal value As Object)
            oTag = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when some visible field is for data and some visible field is for the time
    ''' axis. The loop stops as soon as both are found.
    ''' </summary>
    Public Function Temporal() As Boolean
        Dim haydifs, haydatos As Boolean
        haydifs = False
        haydatos = False

        For Each esteCampo As clsCampo In misCampos
            With esteCampo
                If .Visible Then
                    If .ParaDatos Then
                        haydatos = True
                        If haydifs Then Exit For
                    End If
                    If .ParaEjeTemporal Then
                        haydifs = True
                        If haydatos Then Exit For
                    End If
                End If
            End With
        Next
        Return haydatos And haydifs
    End Function
    Public Property Titulo() As String
        Get
            Return miTitulo
        End Get
        Set(ByVal value As String)
            miTitulo = value
        End Set
    End Property
    <xml.Serialization.XmlIgnore()> _
    Default Public Property valor(ByVal nFila As Integer, ByVal nombreCampo As String) As Object 'valores con nombre del campo, no se admiten recNo
        Get
            Dim esteCampo As clsCampo
            esteCampo = buscaCampo(nombreCampo)
            ' An out-of-range row, an unknown field and a DBNull value all come back as Nothing,
            ' so callers cannot tell these cases apart.
            If bAbierto AndAlso (0 <= nFila And nFila <= miTabla.Rows.Count - 1) AndAlso esteCampo IsNot Nothing Then
                If IsDBNull(miTabla.Rows(nFila).Item(esteCampo.Nombre)) Then 'o valor por defecto??
                    Return Nothing
                Else
                    Return miTabla.Rows(nFila).Item(esteCampo.Nombre)
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Object)
            If bAbierto AndAlso (0 <= nFila And nFila <= miTabla.Rows.Count - 1) AndAlso existeCampo(nombreCampo) Then
                Dim eseRegistro As DataRow
                eseRegistro = miTabla.Rows(nFila)
                eseRegistro.BeginEdit()
                eseRegistro.Item(nombreCampo) = Value
                eseRegistro.EndEdit()
                ' AcceptChanges commits every pending change in the table, not only this cell, so
                ' the RowState of all rows is reset after each write.
                miTabla.AcceptChanges() 'salva la estructura
            End If
        End Set
    End Property
    <xml.Serialization.XmlIgnore()> _
    Default Public ReadOnly Property valor(ByVal nFila As Integer, ByVal nColu As Integer) As Object 'estandar, no se puede asignar valor asi (restriccion)
        Get
            If bAbierto AndAlso (0 <= nFila And nFila <= miTabla.Rows.Count - 1) AndAlso (0 <= nColu And nColu <= miTabla.Columns.Count - 1) Then
                Return chequeaValorNulo(miTabla.Rows(nFila), miTabla.Columns(nColu), OleDb.OleDbType.WChar)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same rule as Temporal, but with the X axis instead of the time axis.
    ''' </summary>
    Public Function XY() As Boolean 'compruba que tiene datos y un campo para el eje x
        Dim haydifs, haydatos As Boolean
        haydifs = False
        haydatos = False

        For Each esteCampo As clsCampo In misCampos
            With esteCampo
                If .Visible Then 'si no es visible...
                    If .ParaDatos Then
                        haydatos = True
                        If haydifs Then Exit For
                    End If
                    If .ParaEjeX Then
                        haydifs = True
                        If haydatos Then Exit For
                    End If
                End If
            End With
        Next
        Return haydatos And haydifs
    End Function
    Public Property Visible() As Boolean
        Get
            Return bVisible
        End Get
        Set(ByVal value As Boolean)
            bVisible = value
        End Set
    End Property
    Const _campoRecNo = "__RECNO__" 'campos internos, aqui por la inicializacion de campoId
    Const _campoArea = "__AREA__"
    Const _campoLargo = "__LONGITUD__"

    Public Sub New(Optional ByVal _camposFijos As Integer = 1)
        iniciaClase()
        ' iniciaClase resets numFijos to 1, so the requested count must be applied after it.
        numFijos = fMax(1, fMin(_camposFijos, 3)) '1..3
    End Sub
    Public Sub New(ByVal aEstructuraTabla As ArrayList, Optional ByVal _camposFijos As Integer = 1)
        MyClass.New(_camposFijos)
        bAbierto = creaEstructura(aEstructuraTabla) 'con esto debe bastar
    End Sub
    Public Sub New(ByVal tablaOri As DataTable, Optional ByVal _camposFijos As Integer = 1)
        MyClass.New(_camposFijos)
        If tablaOri IsNot Nothing Then
            Dim pFila As DataRow
            bAbierto = creaEstructura(tablaOri)
            For Each pFila In tablaOri.Rows
                addFila(pFila)
            Next
        End If
    End Sub
    Public Sub New(ByVal oArchivo As clsArchivo, Optional ByVal _camposFijos As Integer = 1)
        MyClass.New(_camposFijos)
        ' On an empty file name or a failed read, the object is reset. This also puts numFijos
        ' back to 1 and discards the requested count.
        If oArchivo.NombreArchivo <> "" AndAlso TablaLee(oArchivo) Then
        Else
            iniciaClase()
        End If
    End Sub
    Public Function clonaClase() As clsTabla 'salida de tabla nueva copia de la original
        Dim nuevaClase As New clsTabla(1)
        nuevaClase.copiaClase(Me)
        Return nuevaClase
    End Function
    Public Sub copiaClase(ByVal oClaseOri As clsTabla)
        nID = oClaseOri.nID
        ' The file and each field are cloned. oContenido and oTag are shared by reference with the
        ' source. The data table is copied only when the source is open.
        miArchivo = oClaseOri.miArchivo.clonaClase
        bAbierto = oClaseOri.bAbierto
        miTitulo = oClaseOri.miTitulo
        sAlias = oClaseOri.sAlias
        sDescripcion = oClaseOri.sDescripcion
        bVisible = oClaseOri.bVisible
        oContenido = oClaseOri.oContenido
        oTag = oClaseOri.oTag
        _campoID = oClaseOri._campoID
        bHayFilaTotal = oClaseOri.bHayFilaTotal
        numFijos = oClaseOri.numFijos

        Dim pCampo As clsCampo
        misCampos.Clear()
        For Each pCampo In oClaseOri.misCampos
            misCampos.Add(pCampo.clonaClase())
        Next

        If bAbierto Then
            miTabla = oClaseOri.miTabla.Copy
        End If
    End Sub
    Protected Sub iniciaClase()
        nID = 0
        miTabla = New DataTable
        miArchivo = New clsArchivo
        bAbierto = False
        miTitulo = ""
        sAlias = ""
        sDescripcion = ""
        bVisible = True
        misCampos = New ArrayList
        oContenido = Nothing
        oTag = Nothing
        _campoID = ""
        bHayFilaTotal = False
        numFijos = 1
    End Sub

    ''' <summary>
    ''' misCampos and the columns of miTabla are kept with the same names, so that a field name can
    ''' be used directly as a column index.
    ''' </summary>
    Public Function addCampo(ByVal miCampo As clsCampo) As Boolean 'el campo entra en la tabla sin contenidos
        Dim tAux As DataColumn
        If addCampoAux(miCampo) Then
            'addCampoAux añade la columna a la miTabla CON el mismo nombre que tenga el objeto
            'si queremos que tenga otro, hay que cambiarlo
            Try
                tAux = New DataColumn
                tAux.DataType = TipoOleDB2TipoSystem(miCampo.TipoOleDB)
                tAux.AllowDBNull = miCampo.PermiteNulo
                tAux.ColumnName = miCampo.Nombre 'cambiamos el nombre
                If Not miCampo.MiAlias.Trim = "" Then
                    tAux.Caption = miCampo.MiAlias
                Else
                    tAux.Caption = miCampo.Nombre
                End If
                tAux.DefaultValue = miCampo.ValorDefecto
                tAux.MaxLength = miCampo.MaxLargo
                miTabla.Columns.Add(tAux)
                'El nombre del campo en el objeto miTabla puede no coincidir
                'con el que tienen en la coleccion misCampos,
                'para evitar problemas (a traves de la coleccion 
                'o usando los campos como indices) 
                'debe ser el mismo que en la coleccion
                Return True
            Catch ex As Exception
                ' Field and column are kept in step. If the DataColumn cannot be added, the field
                ' that addCampoAux already put in misCampos is taken out again.
                misCampos.Remove(miCampo)
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    Public Function addCampo(ByVal dcOri As DataColumn) As Boolean 'si el campo entra viene de una tabla ORIGEN externa
        'iria ya dentro de la tabla DESTINO, destino == esta mismo
        'usado en filtrado
        Try
            Dim tAux As DataColumn
            tAux = New DataColumn
            tAux.DataType = dcOri.DataType
            tAux.AllowDBNull = dcOri.AllowDBNull
            tAux.ColumnName = dcOri.ColumnName
            tAux.Caption = dcOri.Caption
            tAux.DefaultValue = dcOri.DefaultValue
            tAux.MaxLength = dcOri.MaxLength
            miTabla.Columns.Add(tAux)
            If addCampoAux(New clsCampo(tAux)) Then
                Return True
            Else
                ' The column goes into the table first. If the field is rejected, the column is
                ' removed so both lists still match.
                miTabla.Columns.Remove(tAux)
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function addCampoAux(ByVal miCampo As clsCampo) As Boolean 'el campo entra en la tabla sin contenidos
        Try 'Basicamente no es necesario repetir, ya que el metodo llamante ya lo ha tratado
            If miCampo.CampoValido AndAlso nombreOK(miCampo.Nombre, Me) Then
                misCampos.Add(miCampo)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Overloads Function addColumna(ByVal eseCampo As clsCampo, ByVal esaTabla As clsTabla) As Boolean 'inserta un campo con las filas existentes mas la fila total
        Dim filaAux As DataRow
        Dim i As Integer

        If Not existeCampo(eseCampo.Nombre) Then 'nombre de campo valido
            Dim campoAux As clsCampo = eseCampo.clonaClase 'detine la sucesiva carga de datos a partir de los tipos
            If Not addCampo(campoAux) Then Return False 'anyadimos el campo al objeto en memoria (temporales: primero PrimerID porque se ha fijado antes)
            If Filas() = 0 Then ' !! ojo, es reseteo
                'no existe ningún dato previo, copiamos la otra entera
                Dim miTabla As New DataTable
                miTabla = esaTabla.todaLaTabla(True, False) 'doble filtro, por si el campo fuera Visible y no lo fueran los demás
                For Each otroCampo As clsCampo In esaTabla.misCampos
                    With otroCampo
                        If Not (.Sistema Or .Nombre = campoAux.Nombre) Then
                            miTabla.Columns.Remove(.Nombre) 'borra de la miTabla las columnas NO VISIBLES distintas de la que se va a copiar
                        End If
                    End With
                Next
                For i = 0 To miTabla.Rows.Count - 1
                    filaAux = miTabla.Rows(i)
                    addFila(filaAux)
                Next
            ElseIf esaTabla.Filas = Filas() Then
                ' Values are copied by row position, so the rows of both tables must be in the
                ' same order for each value to land on the matching record.
                For i = 0 To Filas() - 1
                    miTabla.Rows(i)(campoAux.Nombre) = esaTabla(i, campoAux.Nombre)
                Next
            Else
                Return False
            End If
            Return True
        Else
            Return False
        End If
    End Function
    Public Overloads Function addColumna(ByVal eseCampo As clsCampo, ByVal V() As Object) As Boolean
        Dim i As Integer
        addColumna = False
        Dim nFilas As Integer = Filas()
        If bHayFilaTotal Then nFilas -= 1
        ' If an error happens after addCampo has succeeded, the new column stays in the table and
        ' the function returns False.
        On Error GoTo L0
        ' V(0) is not used. V must hold one element more than the data rows, and any total row is
        ' left out. With 3 data rows, V has 4 elements and V(1)..V(3) go to rows 0..2.
        If Not existeCampo(eseCampo.Nombre) AndAlso nFilas > 0 AndAlso nFilas = V.Length - 1 Then
            ' Unlike the other overload, the caller's own field object is stored in misCampos, not
            ' a clone.
            Dim campoAux As clsCampo = eseCampo 'detine la sucesiva carga de datos a partir de tipos
            If Me.addCampo(campoAux) Then 'anyadimos el campo, ya filtrado
                For i = 0 To nFilas - 1
                    miTabla.Rows(i).Item(campoAux.Nombre) = V(i + 1)
                Next i
                addColumna = True
            End If
        End If
L0:
    End Function
    Public Overloads Function addFila(ByVal filaDatos() As Object) As Boolean
        Dim ultimoID As Integer = 0
        Dim nuevoID As Integer
        Dim nuevaFila As System.Data.DataRow
        Dim i As Integer

        nuevaFila = miTabla.NewRow
        If bAbierto And filaDatos IsNot Nothing Then
            If miTabla.Rows.Count > 0 Then
                ' The next RecNo is the last row's RecNo plus one, not the largest one present. An
                ' empty table starts at 1.
                ultimoID = miTabla.Rows(miTabla.Rows.Count - 1).Item(_campoRecNo)
            End If
            nuevoID = ultimoID + 1

            nuevaFila(_campoRecNo) = nuevoID
            If numFijos >= 3 Then nuevaFila(_campoArea) = 0
            If numFijos >= 2 Then nuevaFila(_campoLargo) = 0

            For i = 0 To filaDatos.Length - 1
                ' Values go in by column position, starting after the internal columns. With
                ' numFijos = 2 the columns are RecNo and Longitud, so filaDatos(0) goes to column
                ' 2. The array must follow the order of misCampos after the internal fields.
                nuevaFila(i + numFijos) = filaDatos(i) 'directo al numero de columna a pelo
            Next
            miTabla.Rows.Add(nuevaFila)
            nuevaFila = Nothing
            Return True
        Else
            Return False
        End If
    End Function
    Public Overloads Function addFila(ByVal drOri As DataRow) As Boolean
        Dim ultimoID As Integer = 0
        Dim nuevaFila As System.Data.DataRow

        nuevaFila = miTabla.NewRow
        If bAbierto And drOri IsNot Nothing Then
            If miTabla.Rows.Count > 0 Then
                ultimoID = miTabla.Rows(miTabla.Rows.Count - 1).Item(_campoRecNo)
            End If
            ultimoID += 1
            'al añadir una fila a la misma section (tabla) hay que darle un ID!!!
            'sino, se va a joder la cosa a base de bien!! 13/02/09
            Dim nomCampo As String
            If numFijos >= 3 Then nuevaFila(_campoArea) = 0
            If numFijos >= 2 Then nuevaFila(_campoLargo) = 0
            For Each dColumn As DataColumn In drOri.Table.Columns
                nomCampo = dColumn.ColumnName
                ' Values are copied by column name. Every column of the source row's table must
                ' also exist here. The source RecNo is then overwritten with a new one.
                nuevaFila(nomCampo) = drOri(nomCampo) 'directo, por nombre, y evitamos fechas y recnos
            Next
            nuevaFila(_campoRecNo) = ultimoID
            miTabla.Rows.Add(nuevaFila)
            Return True
        Else
            Return False
        End If
    End Function
    Public Function buscaCampo(ByVal sCampo As String) As clsCampo
        If misCampos IsNot Nothing Then
            For Each miCampo As clsCampo In misCampos
                ' Names are matched without regard to case, and the first match is returned.
                If sCampo.ToLower = miCampo.Nombre.ToLower Then
                    Return miCampo
                End If
            Next
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the row index, not the RecNo, or -1 when nothing matches or the arguments are
    ''' rejected. Values are compared as exact Doubles.
    ''' </summary>
    Public Function buscaID(ByVal NombreCampo As String, ByVal nValor As Double, Optional ByVal nDesde As Integer = 0) As Integer
        'N.B. nValor debe ser NUMERICO
        Dim elCampo As clsCampo = buscaCampo(NombreCampo)
        Dim i As Integer
        buscaID = -1
        If bAbierto AndAlso (0 <= nDesde And nDesde <= miTabla.Rows.Count - 1) _
            AndAlso elCampo IsNot Nothing AndAlso elCampo.SoyNumerico Then
            For i = nDesde To miTabla.Rows.Count - 1
                If CDbl(miTabla.Rows(i).Item(NombreCampo)) = nValor Then
                    Return i
                End If
            Next
        End If
    End Function
    Public Function buscaID(ByVal nValor As Double) As Integer
        ' campoID may be RecNo when selCampoID found no ID field.
        buscaID = buscaID(campoID, nValor, 0)
    End Function
    Public Function camposTabla(ByVal bRecno As Boolean) As ArrayList
        If misCampos Is Nothing Then Return Nothing
        Dim ret As New ArrayList
        With Me
            For Each esteCampo As clsCampo In misCampos
                ' System fields are included only when bRecno is True.
                If esteCampo.CampoValido And (bRecno Or Not esteCampo.Sistema) Then
                    ret.Add(esteCampo)
                End If
            Next
        End With
        Return ret
    End Function
    ''' <summary>
    ''' The order here is RecNo, then Area when numFijos &gt;= 3, then Longitud when numFijos &gt;=
    ''' 2. addFila relies on these being the first numFijos columns.
    ''' </summary>
    Private Function creaCamposInternos() As Boolean
        Dim pCampo As clsCampo = Nothing
        pCampo = New clsCampo(_campoRecNo, "System.Int32", 11, 0, _campoRecNo, False, True, "")
        If Not addCampo(pCampo) Then Return False 'lo añade antes
        If numFijos >= 3 Then
            pCampo = New clsCampo(_campoArea, "System.Double", 19, 5, _campoArea, False, True, "")
            If Not addCampo(pCampo) Then Return False 'lo añade antes
        End If
        If numFijos >= 2 Then
            pCampo = New clsCampo(_campoLargo, "System.Double", 19, 5, _campoLargo, False, True, "")
            If Not addCampo(pCampo) Then Return False 'lo añade antes 'en dbf, sino no hay manera de ordenar...
        End If
        Return True
    End Function
    Protected Function creaEstructura(ByVal aEstructuraDBF As ArrayList) As Boolean
        Dim pCampo As clsCampo = Nothing
        'hay que construirlo con los campos sintéticos
        miTabla = New DataTable()
        Nombre = miTabla.TableName
        misCampos = New ArrayList()
        Try
            If Not creaCamposInternos() Then Return False
            For Each pCampo In aEstructuraDBF
                If Not addCampo(pCampo) Then Return False
            Next
            ' The ID field is chosen only after all fields are in place.
            selCampoID()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Protected Function creaEstructura(ByVal tablaOri As DataTable) As Boolean
        'crea estructura de datos NUEVA, con NUEVO NOMBRE, PERO preservando los nombres de campo
        'lee de una tabla distinta!!! (filtrado)
        'hay que construirlo con los campos sintéticos
        miTabla = New DataTable(tablaOri.TableName)
        Nombre = miTabla.TableName
        misCampos = New ArrayList()
        Try
            If Not creaCamposInternos() Then Return False
            For Each eseCampo As DataColumn In tablaOri.Columns
                If Not addCampo(eseCampo) Then Return False
            Next
            selCampoID()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Overloads Function existeCampo(ByVal sCampo As String) As Boolean
        Return (bAbierto AndAlso funADO.existeCampo(miTabla.Columns, sCampo))
    End Function
    Public Overloads Function filtraTabla(ByVal sCriterio As String) As DataRow()
        'versión fija del select
        If bAbierto Then
            ' The rows are returned in RecNo order. A closed table gives an empty array.
            filtraTabla = miTabla.Select(sCriterio, _campoRecNo)
        Else
            filtraTabla = New DataRow(-1) {} 'tabla vacia
        End If
    End Function
    Public Overloads Function nuevaFila(Optional ByVal bRecno As Boolean = True) As DataRow
        'crea una fila vacía lista para rellenar
        'Si bRecNo == True, la crea con la estructura del DataTable
        'Si bRecNo = False, la crea ajustándose a la ausencia de recNO,
        '  que es lo que usan las graficas
        Dim rfila As DataRow
        Try
            If bAbierto Then
                If bRecno Then 'con recNo
                    ' The row is not added to the table. The caller must add it.
                    rfila = miTabla.NewRow
                    rfila(_campoRecNo) = 0
                    If numFijos > 1 Then rfila(_campoLargo) = 0
                    If numFijos > 2 Then rfila(_campoArea) = 0
                    Return rfila
                Else 'sin recNo (pero con Area y Longitud si los hay)
                    ' This row belongs to a copy of the table, not to this one.
                    Dim tAux As DataTable = todaLaTabla(bRecno, False) 'sin RecNo
                    If tAux IsNot Nothing Then
                        Return tAux.NewRow
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function
    Public Overloads Function removeColumna(ByVal sNombreCampo As String) As Boolean
        'quita de la tabla la columna cuyo nombre es dado
        Dim eseCampo As clsCampo = buscaCampo(sNombreCampo)
        Return removeColumna(eseCampo)
    End Function
    Public Overloads Function removeColumna(ByVal miCampo As clsCampo) As Boolean
        If bAbierto And miCampo IsNot Nothing Then
            miTabla.Columns.Remove(miCampo.Nombre)
            misCampos.Remove(miCampo)
            Return True
        Else
            Return False
        End If
    End Function
    Public Overloads Function removeColumna(ByVal nColu As Integer) As Boolean
        If bAbierto And (0 <= nColu And nColu <= miTabla.Columns.Count - 1) Then
            Dim eseCampo As clsCampo
            Dim dColumn As System.Data.DataColumn
            dColumn = miTabla.Columns(nColu)
            miTabla.Columns.Remove(dColumn)
            ' The field is looked up by the name of the column that was just removed.
            eseCampo = buscaCampo(dColumn.ColumnName)
            misCampos.Remove(eseCampo)
            Return True
        Else
            Return False
        End If
    End Function
    Public Function removeFila(ByVal nFila As Integer) As Boolean
        If bAbierto And 0 <= nFila And nFila <= miTabla.Rows.Count - 1 Then
            Dim drDatos As System.Data.DataRow
            drDatos = miTabla.Rows(nFila)
            miTabla.Rows.Remove(drDatos)
            Return True
        Else
            Return False
        End If
    End Function
    Public Function removeFilas() As Boolean
        If miTabla IsNot Nothing Then
            ' bAbierto is not checked here. After clearing, the next addFila starts RecNo again at
            ' 1.
            miTabla.Rows.Clear()
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The first field ending in "_ID" wins at once. Otherwise the last field ending in "_I" or
    ''' named "ID" is kept, in any case. With fields A_I, ID, B_ID the result is B_ID. With A_I, ID
    ''' it is ID. If nothing matches, RecNo is used.
    ''' </summary>
    Private Sub selCampoID()
        Dim cAux As clsCampo = Nothing
        _campoID = ""
        For Each cAux In misCampos
            If UCase(Microsoft.VisualBasic.Right(cAux.Nombre, 3)) = "_ID" Then
                _campoID = cAux.Nombre
                Exit For
            ElseIf UCase(Microsoft.VisualBasic.Right(cAux.Nombre, 2)) = "_I" Then
                _campoID = cAux.Nombre
            ElseIf cAux.Nombre.ToUpper = "ID" Then
                _campoID = cAux.Nombre
            End If
        Next
        If campoID = "" Then
            _campoID = _campoRecNo 'valor por defecto
        End If
    End Sub
    ''' <summary>
    ''' Only the entry in misCampos is replaced. The DataColumn keeps its type, caption and default.
    ''' </summary>
    Public Function sustituyeCampo(ByVal nuevoCampo As clsCampo) As Boolean
        'se usa para modificarlo sin necesidad de buscarlo para acceder a sus datos, al ser la misma referencia
        'es equivalente a modificar sus parámetros
        If misCampos IsNot Nothing Then
            Dim elCampo As clsCampo
            For i As Integer = 0 To misCampos.Count - 1
                elCampo = misCampos(i)
                If nuevoCampo.Nombre.ToLower = elCampo.Nombre.ToLower Then
                    misCampos(i) = nuevoCampo
                    Return True
                End If
            Next
        End If
        Return False
    End Function
    Public Function TablaEscribe(ByVal sArchivo As clsArchivo) As Boolean
        'salva la estructura y los datos a DBASE
        If bAbierto Then
            ' A table with only internal fields is not written. An empty file name is given a
            ' default, and this changes the caller's clsArchivo object.
            If misCampos.Count - numFijos > 0 Then 'menos los fijos
                If sArchivo.Nombre = "" Then
                    sArchivo.Nombre = "Tabla_1"
                End If
                If grabaTabla(Me, sArchivo) Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    Private Function TablaLee(ByVal eseArchi As clsArchivo) As Boolean
        Dim auxTabla As clsTabla
        ' The file is read into a separate object with the same number of fixed fields. This
        ' object is only overwritten when the read succeeds.
        auxTabla = New clsTabla(Me.CamposFijos)
        TablaLee = False
        TablaLee = leeTabla(eseArchi, auxTabla)
        If TablaLee Then
            auxTabla.miArchivo = eseArchi.clonaClase
            copiaClase(auxTabla)
            selCampoID()
        End If
        auxTabla = Nothing
    End Function

    Public Overloads Function todaLaFila(ByVal nFila As Integer, ByVal bRecno As Boolean) As DataRow
        'da la fila entera, con o sin recNo (ajusta)
        If bAbierto And 0 <= nFila And nFila <= miTabla.Rows.Count - 1 Then
            If bRecno Then
                'la primera columna es el número de recNo
                Return miTabla.Rows(nFila)
            Else
                'creamos una tabla auxiliar y luego obtenemos la fila
                Dim tAux As DataTable = todaLaTabla(bRecno, False)
                If tAux IsNot Nothing Then
                    Return tAux.Rows(nFila)
                Else
                    Return Nothing
                End If
            End If
        Else
            Return Nothing
        End If
    End Function
    Public Overloads Function todaLaFila(ByVal nFila As Integer) As Object()
        'da el contenido de la fila sin recNo, area ni longitud
        Dim salida As Object()
        If bAbierto And 0 <= nFila And nFila <= miTabla.Rows.Count - 1 Then
            Dim drDatos As DataRow = miTabla.Rows(nFila)
            ReDim salida(miTabla.Columns.Count - 1)
            Dim i As Integer, j As Integer = 0
            For i = 0 To miTabla.Columns.Count - 1
                With miTabla.Columns(i)
                    ' Internal columns are skipped by name, so the array is shorter than the
                    ' column count. If only internal columns exist, the result is an empty array.
                    If Not (.ColumnName = _campoRecNo Or .ColumnName = _campoArea Or .ColumnName = _campoLargo) Then
                        salida(j) = drDatos(i)
                        j += 1
                    End If
                End With
            Next
            ReDim Preserve salida(j - 1)
        Else
            salida = Nothing
        End If
        Return salida
    End Function
    Public Overloads Function todaLaTabla(ByVal bRecno As Boolean, Optional ByVal bSoloVisibles As Boolean = False) As DataTable
        'obtiene una tabla con la estructura actual, excluyendo campos no visibles (en el caso que se pida)
        'y salida con o sin recno (es decir, si incluye columnas con datos a 0 o no)
        Dim tablaAux As DataTable
        Dim colAux As clsCampo
        If bAbierto Then
            tablaAux = New DataTable
            tablaAux = miTabla.Copy 'duplicamos
            If bRecno Then 'si hay que devolver recnos, ya estan
                'no hacemos nada (la tabla por defecto ya tiene los campos internos)
            Else 'quitamos los recno
                For Each colAux In misCampos
                    With colAux
                        ' bSoloVisibles only takes effect when bRecno is False. The result is
                        ' always a copy.
                        If .Sistema Or (Not .Visible And bSoloVisibles) Then
                            tablaAux.Columns.Remove(.Nombre)
                        End If
                    End With
                Next
            End If
            Return tablaAux
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Only numeric fields with TipoTotalizacion &gt; 0 are totalled. A value of 2 gives the mean,
    ''' any other value gives the sum. Any total row is left out.
    ''' </summary>
    Public Overloads Function totalColu(ByVal eseCampo As clsCampo, ByVal bConNulos As Boolean, ByRef nDatos As Integer) As Object
        'OJO, puede ser cualquier tipo de campo NUMERICO
        Dim j As Integer
        Dim suma As Double = 0
        Dim cont As Integer
        nDatos = 0
        If bAbierto AndAlso existeCampo(eseCampo.Nombre) AndAlso eseCampo.SoyNumerico AndAlso eseCampo.TipoTotalizacion > 0 Then 'campos numericos
            Dim miValor As Object = Nothing 'aunque es numerico lo trato genericamente
            Dim valAux As Double
            cont = 0 'contador de elementos con valor (suma y cuenta)
            Dim nEnd As Integer = Filas() 'fija el limite
            If bHayFilaTotal Then nEnd -= 1
            For j = 0 To nEnd - 1 'los recorro todos (puede haber algún Nothing por medio
                miValor = valor(j, eseCampo.Nombre)
                If miValor Is Nothing Then 'no hay ppiedad de datos
                    ' With bConNulos, a null adds 0 to the sum but is not counted. For 4, null, 8
                    ' the sum is 12, the count is 2 and the mean is 6. Without bConNulos, the
                    ' first null ends the whole total with Nothing.
                    If bConNulos Then
                        valAux = 0
                    Else 'como no seamos capaces de controlarlo ya hay bastante lio,
                        'vamos a devolver Nothing si bConNulos porque lo hay
                        Return Nothing
                    End If
                Else
                    valAux = miValor
                    cont += 1
                End If
                suma = suma + valAux
            Next
            nDatos = cont
            ' If the column has no non-null value, the result is Nothing rather than 0.
            If cont <= 0 Then Return Nothing
            If eseCampo.TipoTotalizacion = 2 Then
                suma /= cont 'para la media
            End If
        Else
            Return Nothing
        End If
        Return suma
    End Function
    Public Overloads Function totalColu(ByVal eseCampo As clsCampo, ByRef nDatos As Integer) As Object
        'suma o media una columna
        Return totalColu(eseCampo, eseCampo.PermiteNulo, nDatos)
    End Function
    Public Overrides Function ToString() As String
        Return Nombre 'se puede customizar
    End Function
    Public Function ValUnico(ByVal NombreCampo As String, ByVal bOrden As Boolean) As ArrayList 'devuelve una lista de valores unicos
        'ord es una condicion que puede o no exigir el orden dado por el campo
        'usado para añadir filas o columnas (añadirlas con su identificador)
        Dim ret As New ArrayList
        If bAbierto AndAlso miTabla.Rows.Count > 0 Then
            Dim existe As Boolean 'control valor repetido
            Dim elValor As String 'con la salida para que sea comparable >= <
            Dim elRegi As DataRow
            Dim elCampo As clsCampo
            elCampo = buscaCampo(NombreCampo)
            If elCampo IsNot Nothing Then
                For Each elRegi In miTabla.Rows 'recorremos todos los registros
                    ' Values are compared in their string form, and the search is linear for each
                    ' row. Any total row is included.
                    elValor = elRegi.Item(NombreCampo).ToString 'obtiene el valor en cadena
                    existe = False
                    For Each elem As String In ret
                        If elValor = elem Then
                            existe = True
                            Exit For
                        End If
                    Next
                    If Not existe Then
                        ret.Add(elValor) 'lo longitud ya se va calculando sola...
                    End If
                Next
                If ret.Count > 0 And bOrden Then 'si exigimos ordenarlas
                    'y se puede ordenar
                    If TipoOleDB2TipoDBF(elCampo.TipoOleDB) = "N" Then
                        Dim c As New comparadorNumerico
                        ret.Sort(c)
                    Else
                        ret.Sort()
                    End If
                End If
            End If
        End If
        Return ret
    End Function
    Private Class comparadorNumerico
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Compare = 0 'default
            ' A pair where either side is not numeric compares as equal. Otherwise both are
            ' compared as Double.
            If IsNumeric(x) And IsNumeric(y) Then
                Dim v1, v2 As Double
                v1 = x
                v2 = y
                If v1 > v2 Then
                    Return 1
                ElseIf v1 < v2 Then
                    Return -1
                End If
            End If
        End Function
    End Class
End Class
