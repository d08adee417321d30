' Edits a copy of a graph layer and styles the DataGridViews that show its time series and curve
' lists. The constructor clones the incoming graph, so edits go to _miGrafo while eseGrafoOri
' keeps the caller's reference. The series grid styler reads its field definitions from the grid's
' Tag. It expects three leading columns (id, order, date) followed by one column per series field.
' The curve styler sets widths first and then delegates headers to agregarEstiloGrid_Titulos.
' cargaTablaCurvas refills one of two curve tables, and the properties expose the edited graph,
' its change flags and the search folder.
Imports System.ComponentModel
Imports funTrasero.funTrasero
Imports funGene
Imports funGene.General
Imports braraZo
Imports funGDI.funGDI
Imports funGDI
Imports funHidro.General
Imports funGene.VariablesGlobales
Imports funTrasero
Imports funCapas.funCapas
Imports belroNor
Imports BrimeTec.clsCapaGrafo


Partial Public Class frmGrafoPropis
    Inherits System.Windows.Forms.Form

    Public WithEvents btnAcc_11 As Button
    Public WithEvents btnAcc_21 As Button
    Public WithEvents txtDatos_3 As TextBox
    Public WithEvents txtDatos_2 As TextBox

#Region "Variables Propias"
    Private Property _miEjecutor

    ''' <summary>
    ''' Tabla que se va a usar en los DataGrid
    ''' </summary>
    Private miTablaDV(4) As DataTable
    ''' <summary>
    ''' Like the table array above, an upper bound of 4 gives five slots, indexes 0 to 4.
    ''' </summary>
    Private aDView(4) As DataView

    ''' <summary>
    ''' Controla si ha habido cambios en el grafo
    ''' </summary>
    Private bCambiaGrafo As Boolean = False
    ''' <summary>
    ''' Exposed read-only through CambianLasFuentes.
    ''' </summary>
    Private bCambianFuentes As Boolean = False

    ''' <summary>
    ''' Upper bound 4 gives five panel slots, indexes 0 to 4.
    ''' </summary>
    Private apicPanel(4) As PanelEx
    Private bHaCambiadoNombre As Boolean = False

    ''' <summary>
    ''' Separador de pestañas
    ''' </summary>
    Private sepTextTab As String

#End Region

#Region "Constructor"
    Public Sub New(ByVal eseFormu As funDeclara.IFormuConVista, ByVal eseGrafo As clsCapaGrafo, ByVal bEsNuevo As Boolean, ByVal sDirBusqueda As String)

        ' Llamada necesaria al diseñador.
        InitializeComponent()

        fVista = eseFormu
        ' When a graph is given, the form works on a clone, and ModoEdicion is copied onto the
        ' clone from the source afterwards.
        If eseGrafo IsNot Nothing Then
            _miGrafo = eseGrafo.clonaClase(True)
            _miGrafo.ModoEdicion = eseGrafo.ModoEdicion
        Else
            ' With no graph, _miGrafo stays Nothing, so members that read it (the date format, the
            ' HayCambios setter) need a graph assigned first, for example through Grafo.
            _miGrafo = eseGrafo
        End If

        ' Keeps the caller's own reference, which edits to the clone do not touch.
        eseGrafoOri = eseGrafo
        Me.sDirBusqueda = sDirBusqueda
        bNuevoGrafo = bEsNuevo
    End Sub

#End Region

    ''' <summary>
    ''' Styles a series grid whose Tag must be a clsTabla. cont walks the grid columns: three fixed
    ''' ones first, then one for each table column whose field is a clsCampoGrid holding a
    ''' clsSerieDatosTempo, in table-column order.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal oGrid As Windows.Forms.DataGridView)

        Dim params As clsTabla = oGrid.Tag 'Con esto obtengo los params
        Dim laTabla As DataTable = params.Tabla

        Dim Columna As DataGridViewColumn
        Dim Campo As clsCampo
        Dim ColumnasDV As braraZo.clsCampoGrid
        Dim mEstacion As clsSerieDatosTempo
        Dim nDescrip As String
        Dim cont As Integer

        cont = 0

        'Para Id
        Columna = oGrid.Columns(cont)
        Columna.DefaultCellStyle.Alignment =
                DataGridViewContentAlignment.MiddleRight
        Columna.HeaderText = ""
        Columna.ReadOnly = True
        Columna.SortMode = DataGridViewColumnSortMode.NotSortable
        ' The hidden id column is shrunk to its minimum so it takes no space.
        Columna.Width = Columna.MinimumWidth
        Columna.Visible = False
        cont += 1

        'Para orden
        Columna = oGrid.Columns(cont)
        Columna.DefaultCellStyle.Alignment =
                    DataGridViewContentAlignment.MiddleRight
        Columna.HeaderText = ""
        Columna.ReadOnly = True
        Columna.SortMode = DataGridViewColumnSortMode.NotSortable
        Columna.Width = 50
        cont += 1

        'Para fecha
        Columna = oGrid.Columns(cont)
        Columna.DefaultCellStyle.Alignment =
                    DataGridViewContentAlignment.MiddleCenter
        ' The date format follows the graph's TratamientoTemporal, so this line needs _miGrafo to
        ' be set.
        Columna.DefaultCellStyle.Format = funTrasero.funTrasero.formatoFecha(_miGrafo.TratamientoTemporal)
        Columna.HeaderText = APLI_TRASERO_ITEM_FECHA.ToUpperFirst
        Columna.ReadOnly = True
        Columna.SortMode = DataGridViewColumnSortMode.NotSortable
        Columna.Width = 100
        cont += 1

        ' Para las demás
        For Each colTabla As DataColumn In laTabla.Columns
            Campo = params.buscaCampo(colTabla.ColumnName)

            If TypeOf Campo Is braraZo.clsCampoGrid Then
                ColumnasDV = Campo

                ' Columns whose field is not a series are skipped without advancing cont, so they
                ' get no styled grid column.
                If ColumnasDV IsNot Nothing AndAlso TypeOf ColumnasDV.Contenido Is clsSerieDatosTempo Then
                    mEstacion = ColumnasDV.Contenido
                    Columna = oGrid.Columns(cont)
                    Columna.DefaultCellStyle.Alignment =
                                DataGridViewContentAlignment.MiddleRight
                    ' A name "Q1" with units "m3/s" gives the header "Q1", a line break, then "
                    ' (m3/s)". Blank units leave the header ending in a bare line break.
                    If mEstacion.Unidades.Trim = "" Then
                        nDescrip = ""
                    Else
                        nDescrip = " (" & mEstacion.Unidades & ")"
                    End If
                    Columna.HeaderText = mEstacion.Nombre & vbCrLf & nDescrip
                    Columna.ToolTipText = funTrasero.funDeclara.EnumToString(mEstacion.TipoSerieTemporal).ToUpperFirst

                    ' Municipal graphs use the field's own Formato when it has decimals. Other
                    ' graphs use three fixed decimals, so a value of 1.5 shows as "1.500" whatever
                    ' Decimales is. Non-numeric fields get no format.
                    If _miGrafo.Tipo_Grafo = funCapas.TipoGrafo.Municipal Then
                        If ColumnasDV.SoyNumerico Then
                            If ColumnasDV.Decimales > 0 Then
                                Columna.DefaultCellStyle.Format = ColumnasDV.Formato
                            Else
                                Columna.DefaultCellStyle.Format = "#0"
                            End If
                        End If
                    Else
                        If ColumnasDV.SoyNumerico Then
                            If ColumnasDV.Decimales > 0 Then
                                Columna.DefaultCellStyle.Format = "#0.000"
                            Else
                                Columna.DefaultCellStyle.Format = "#0"
                            End If
                        End If
                    End If
                    ' Series columns are the only editable ones; the id, order and date columns
                    ' stay read-only.
                    Columna.ReadOnly = False
                    Columna.SortMode = DataGridViewColumnSortMode.NotSortable
                    cont += 1
                End If
            End If
        Next

        ' Locks the last grid row. This needs at least one row, because Rows.Count - 1 is its
        ' index.
        oGrid.Rows(oGrid.Rows.Count - 1).ReadOnly = True

    End Sub

    ''' <summary>
    ''' Styles a four-column curve grid. Indexes 0 and 1 are hidden, index 2 is left-aligned and 150
    ''' wide, and index 3 is right-aligned and 75 wide.
    ''' </summary>
    Private Sub agregarEstiloDataGrid_Curvas(ByVal Grid As DataGridView)
        Dim Columna As DataGridViewColumn
        Dim cont = 0
        'para orden
        Columna = Grid.Columns(cont)
        Columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Columna.SortMode = DataGridViewColumnSortMode.NotSortable
        Columna.ReadOnly = True
        Columna.Width = Columna.MinimumWidth
        Columna.Visible = False
        cont = cont + 1

        'Para ID
        Columna = Grid.Columns(cont)
        Columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Columna.SortMode = DataGridViewColumnSortMode.NotSortable
        Columna.ReadOnly = True
        Columna.Width = Columna.MinimumWidth
        Columna.Visible = False
        cont = cont + 1

        'Para Codigo
        Columna = Grid.Columns(cont)
        Columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Columna.SortMode = DataGridViewColumnSortMode.NotSortable
        Columna.ReadOnly = True
        Columna.Width = 150
        cont = cont + 1

        ' The last column needs no cont increment, since nothing follows it.
        Columna = Grid.Columns(cont)
        Columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Columna.SortMode = DataGridViewColumnSortMode.NotSortable
        Columna.ReadOnly = True
        Columna.Width = 75

        ' Headers are set in a separate pass, after widths and alignment.
        agregarEstiloGrid_Titulos(Grid)
    End Sub

    ''' <summary>
    ''' Sets headers by position: index 0 is blank, 1 is "Nº Orden", 2 is the name text and 3 is the
    ''' points text. Index 1 is hidden when this is called from the curve styler.
    ''' </summary>
    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)
        Dim cont As Integer = 0
        'Para Id
        Grid.Columns(cont).HeaderText = ""
        cont = cont + 1
        'Para Codigo
        Grid.Columns(cont).HeaderText = "Nº Orden"
        cont = cont + 1
        'parta nombre
        Grid.Columns(cont).HeaderText = APLI_GENE_ITEM_NOMBRE.ToUpperFirst
        cont = cont + 1

        'para puntos
        Grid.Columns(cont).HeaderText = funTrasero.funDeclara.EnumToString(Tipo_Representacion.puntos).ToUpperFirst
    End Sub

    Private Function cargaTablaCurvas(ByVal nOpcion As Byte, ByVal laLista As clsListadoCurvas) As Boolean
        ''---------------------------------------------------------------------------------------
        '' Propósito: Carga la tabla curvas
        '' Entrada:
        ''          nOpcion, Por defecto 1
        ''              1 Nivel Volumen
        ''              2 Nivel Superficie
        ''---------------------------------------------------------------------------------------
        Dim curva As clsCurvaBomba
        Dim loqRow As DataRow
        Dim cont As Integer

        cont = 0
        ' Option 1 fills miTabla_1 and dv_1. Any other value, not just 2, fills miTabla_2 and
        ' dv_2.
        If nOpcion = 1 Then
            ' Existing rows are discarded, so each call rebuilds the table from the list alone.
            miTabla_1.Rows.Clear()
            ' AllowNew is turned on only while rows are added, then switched off so the view
            ' offers no new-row entry.
            dv_1.AllowNew = True
            For Each curva In laLista.LasCurvas
                cont = cont + 1
                loqRow = miTabla_1.NewRow
                loqRow.Item("ID") = curva.IDE
                ' Orden is the 1-based position in LasCurvas: the third curve gets 3.
                loqRow.Item("Orden") = cont
                loqRow.Item("Nombre") = curva.Nombre
                ' Puntos stores the curve's point count.
                loqRow.Item("Puntos") = curva.count
                miTabla_1.Rows.Add(loqRow)
                loqRow = Nothing
            Next
            dv_1.AllowNew = False
        Else
            miTabla_2.Rows.Clear()
            dv_2.AllowNew = True
            For Each curva In laLista.LasCurvas
                cont = cont + 1
                loqRow = miTabla_2.NewRow
                loqRow.Item("ID") = curva.IDE
                loqRow.Item("Orden") = cont
                loqRow.Item("Nombre") = curva.Nombre
                loqRow.Item("Puntos") = curva.count
                miTabla_2.Rows.Add(loqRow)
                loqRow = Nothing
            Next
            dv_2.AllowNew = False
        End If

        ' Always returns True; no path reports failure.
        Return True
    End Function

#Region "Variables Públicas"
    Public Property Grafo As clsCapaGrafo
        Get
            Return _miGrafo
        End Get
        Set(ByVal nuevoGrafo As clsCapaGrafo)
            _miGrafo = nuevoGrafo
        End Set
    End Property

    ''' <summary>
    ''' Nos dice si ha habido cambios
    ''' </summary>
    Public Property HayCambios() As Boolean
        Get
            Return bCambiaGrafo
        End Get
        Set(ByVal value As Boolean)
            bCambiaGrafo = value
            ' The graph's flag is OR-ed, not overwritten. Setting False clears the form's own
            ' flag, but a graph flag that is already True stays True.
            _miGrafo.HayCambios = _miGrafo.HayCambios Or value
        End Set
    End Property
    Public ReadOnly Property CambianLasFuentes() As Boolean
        Get
            Return bCambianFuentes
        End Get
    End Property
    'para mantener la ultima ruta guardada
    Public ReadOnly Property DirBusqueda() As String
        Get
            ' Returns the folder given to the constructor.
            Return sDirBusqueda
        End Get
    End Property

#End Region

End Class
