' Builds time-series tables for a node-editing form and binds them to its grids. The constructor
' stores the graph and node being edited, plus the new-node and read-only flags. cargaTablaEnGrid
' chooses series from the graph according to the table name and has funTablas build a table from
' them. It then stores that table in the grid's TablaEx and binds its DataTable through a new
' DataSet. cargaTablaEnDataSet repeats only the binding step for the table the grid already holds.
Imports funGene
Imports funTrasero
Imports funTrasero.funDeclara

Partial Public Class frmProEleNodo_2
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Public WithEvents lblRotulo_30 As System.Windows.Forms.Label
    Public WithEvents txtDatos_31 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_29 As System.Windows.Forms.Label
    Public WithEvents txtDatos_29 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_32 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_30 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_33 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_34 As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label

#End Region

#Region "Variables compartidas por todos los usuarios de la clase."

    ''' <summary>
    ''' VB array bounds are upper limits, so this holds nine buttons, indices 0 to 8.
    ''' </summary>
    Friend btnAlin(8) As braraZo.ctlBotonPer

    ''' <summary>
    ''' Each of these three arrays has twelve slots, indices 0 to 11.
    ''' </summary>
    Private aVolMax(11) As Single
    Private aVolMin(11) As Single
    Private aVolOtro(11) As Single

    Public ReadOnly Property MiNodo() As clsGrafoEleNodo
        Get
            Return _miNodo
        End Get
    End Property

    Private bCambiaCoor As Boolean = False
    Private lasCondiciones As New List(Of funGrafoMuni.laCondicion)

    'Para las Mini-series.
    Private nPeriodo As Integer = 1

    'Para las tarifas.

    'Para las derivaciones.

    Private bMeMeto As Boolean = False
    Private bCerrarForm As Boolean = False

    ''' <summary>
    ''' Light blue (221, 236, 254), paired with oColorSelNo, which is the system window background.
    ''' </summary>
    Private oColorSelSi As System.Drawing.Color = Color.FromArgb(221, 236, 254)
    Private oColorSelNo As System.Drawing.Color = SystemColors.Window
#End Region

    Public Sub New(ByVal eseGrafo As clsCapaGrafo, ByVal eseNodo As clsGrafoEleNodo, ByVal bEsNuevo As Boolean, ByVal bSoloLectura As Boolean)

        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada para funcionar. 
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent(). 
        _miGrafo = eseGrafo
        _miNodo = eseNodo
        ' A new node starts with its change flag set, so it counts as modified before any edit is
        ' made.
        Me.bHayCambiosEnEle = bEsNuevo
        Me.bSoloLectura = bSoloLectura

    End Sub

    ''' <summary>
    ''' Returns True only when a DataTable was obtained, bound and styled. If sNombreTabla matches
    ''' no case, the series list stays empty and funTablas is still asked to build a table.
    ''' </summary>
    Private Function cargaTablaEnGrid(ByVal oGrid As braraZo.ctlDataGrid, ByVal sNombreTabla As String) As Boolean
        Dim bOk As Boolean
        Dim oTabla As funGene.clsTabla
        Dim miDS As New DataSet("MiDataSet")
        Dim dt As DataTable

        ' sUnidades takes the units of the last matching series, so with several matches the table
        ' gets the last one's units. With no match it keeps its initial value.
        Dim lasSerieTempos As New ArrayList
        Dim sUnidades As String = ""

        dt = Nothing
        Select Case sNombreTabla
            ' sTxt_1 and sTxt_2 apply the same filter: temporal series of type Ninguna whose IDE
            ' equals nColumna.
            Case funGrafos.sTxt_1

                For Each oSerie As clsSerieDatosTempo In _miGrafo.SeriesTemporales
                    If oSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Ninguna Then
                        If CType(oSerie, clsGeoPunto).IDE = nColumna Then
                            lasSerieTempos.Add(oSerie)
                            sUnidades = oSerie.Unidades
                        End If
                    End If
                Next

            Case funGrafos.sTxt_2

                For Each oSerie As clsSerieDatosTempo In _miGrafo.SeriesTemporales
                    If oSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Ninguna Then
                        If CType(oSerie, clsGeoPunto).IDE = nColumna Then
                            lasSerieTempos.Add(oSerie)
                            sUnidades = oSerie.Unidades
                        End If
                    End If
                Next

            ' Calibration series are taken from SeriesCalibracion, and their type is not checked.
            Case funGrafos.sTxt_3

                For Each oSerie As clsSerieDatosTempo In _miGrafo.SeriesCalibracion
                    ' OrElse skips the Tag test once IDE matches. Tag matches when its value
                    ' equals the node's name.
                    If CType(oSerie, clsGeoPunto).IDE = nColumna _
                    OrElse Object.Equals(CType(oSerie, clsSerieDatos).Tag, _miNodo.Nombre) Then
                        lasSerieTempos.Add(oSerie)
                        sUnidades = oSerie.Unidades
                    End If
                Next

            ' Only temporal series of type Otra are considered here.
            Case funGrafos.sTxt_4 '"Serie de servidumbre"

                For Each oSerie As clsSerieDatosTempo In _miGrafo.SeriesTemporales
                    If oSerie.TipoSerieTemporal = Tipo_Serie_Temporal.Otra _
                    Then
                        If CType(oSerie, clsGeoPunto).IDE = nColumna Then
                            lasSerieTempos.Add(oSerie)
                            sUnidades = oSerie.Unidades
                        End If
                    End If
                Next

        End Select

        ' CType to ITratamientoTempo throws at run time if the graph does not implement that
        ' interface.
        oTabla = funTrasero.funTablas.creaTablaConSeriesTempo(sNombreTabla, CType(_miGrafo, ITratamientoTempo), lasSerieTempos, True, sUnidades)
        If oTabla IsNot Nothing Then
            oGrid.TablaEx = Nothing
            oGrid.TablaEx = oTabla
            dt = oGrid.TablaEx.todaLaTabla(False)
        End If

        If dt IsNot Nothing Then

            ' A DataTable can belong to only one DataSet, and Tables.Add throws if dt is already
            ' held by another. This step relies on todaLaTabla handing back a table that is not
            ' held elsewhere.
            miDS.Tables.Add(dt)
            Dim TableName As String = dt.TableName
            oGrid.SetDataBinding(miDS, TableName)

            funGrafos.agregarEstiloGrid(oGrid)

            bOk = True

        Else
            bOk = False
        End If
        ' Clearing the local reference does not free the DataSet, because the grid's data binding
        ' still refers to it.
        miDS = Nothing

        Return bOk
    End Function

    ''' <summary>
    ''' Being Shared, it works only on the grid passed in. It rebinds that grid's existing TablaEx
    ''' without rebuilding it, and returns False when the grid has no table or yields no DataTable.
    ''' </summary>
    Private Shared Function cargaTablaEnDataSet(ByVal oGrid As braraZo.ctlDataGrid) As Boolean
        Dim bOk As Boolean
        Dim miDS As New DataSet("MiDataSet")
        Dim dt As DataTable

        dt = Nothing
        If oGrid.TablaEx IsNot Nothing Then
            dt = oGrid.TablaEx.todaLaTabla(False)
        End If

        If dt IsNot Nothing Then
            miDS.Tables.Add(dt)
            Dim TableName As String = dt.TableName
            oGrid.SetDataBinding(miDS, TableName)
            funGrafos.agregarEstiloGrid(oGrid)
            bOk = True
        Else
            bOk = False
        End If
        miDS = Nothing

        Return bOk
    End Function

End Class
