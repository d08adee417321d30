' Partial part of the form that edits one arc element of a graph layer. The constructor stores the
' layer, the arc and the new-element and read-only flags before anything else runs, and MiArco
' hands that same arc back to callers. agregarEstiloDataGrid_11 sets the layout of the three
' tariff columns of DataGridView_11.
Imports funGeneral
Imports brimeTec.clsGeneralProyecto

Partial Public Class frmProEleArco_2
    Inherits System.Windows.Forms.Form

    Public WithEvents txtDatos_25 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_25 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents btnAcc_11 As System.Windows.Forms.Button
    Public WithEvents btnAcc_21 As System.Windows.Forms.Button
    Public WithEvents txtDatos_33 As System.Windows.Forms.TextBox
    Public WithEvents txtDatos_34 As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label

    ''' <summary>
    ''' VB array bounds are upper indices, so this holds nine buttons (0 to 8) and txtVol holds 25
    ''' text boxes (0 to 24).
    ''' </summary>
    Dim btnAlin(8) As braraZo.ctlBotonPer
    Dim txtVol(24) As TextBox
    Dim lasCondiciones As New List(Of funGrafoMuni.laCondicion)
    Dim nPeriodo As Integer = 1

    Dim bMeMeto As Boolean = False
    Dim bCerrarForm As Boolean = False
    Dim oColorSelSi As Color = Color.FromArgb(221, 236, 254)
    Dim oColorSelNo As Color = SystemColors.Window

    ''' <summary>
    ''' Returns the arc passed to the constructor.
    ''' </summary>
    Public ReadOnly Property MiArco() As clsGrafoEleArco
        Get
            Return _miArco
        End Get
    End Property

    Public Sub New(ByVal eseGrafo As clsCapaGrafo, ByVal eseArco As clsGrafoEleArco, _
                   ByVal bEsNuevo As Boolean, ByVal bSoloLectura As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _miGrafo = eseGrafo
        _miArco = eseArco
        ' A new element starts flagged as changed, while an existing one starts unchanged.
        bHayCambiosEnEle = bEsNuevo
        ' Me. is required because the parameter has the same name and would otherwise shadow the
        ' member.
        Me.bSoloLectura = bSoloLectura
    End Sub

    ''' <summary>
    ''' Indexes columns 0 to 2 directly, so the grid must already have at least three columns when
    ''' this runs.
    ''' </summary>
    Private Sub agregarEstiloDataGrid_11()
        With DataGridView_11
            With .Columns(0)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = True
                .Width = 35
                .HeaderText = ""
                ' Selection colours copy the normal ones, so selecting a cell in this read-only
                ' column leaves its look unchanged.
                .CellTemplate.Style.BackColor = Color.FromArgb(255, 255, 236, 221)
                .CellTemplate.Style.SelectionBackColor = .CellTemplate.Style.BackColor
                .CellTemplate.Style.SelectionForeColor = DataGridView_11.DefaultCellStyle.ForeColor
            End With
            With .Columns(1)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .Width = 90
                ' vbCrLf splits the header text onto two lines, naming the value and then its
                ' unit.
                .HeaderText = "Potencia" & vbCrLf & "(€/kW año)"
            End With
            With .Columns(2)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .ReadOnly = False
                .Width = 75
                .HeaderText = "Energía" & vbCrLf & "(€/kWh)"
            End With
        End With

    End Sub
End Class
