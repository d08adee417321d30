''' <summary>
''' Shows one data row of a layer as a read-only two-column grid of field alias and value, one grid
''' row per visible field. Callers get the shared form through Instance, assign MiCapa to load the
''' layer's field list and caption, then call InfoValores with the row. InfoValores builds a fresh
''' DataSet, binds and styles the grid, then sets the form height to fit the rows. Column widths the
''' user drags are saved on Deactivate and reused the next time InfoValores runs.
''' </summary>
Public Class frmTablaInfo
    ''' <summary>
    ''' Single shared form, recreated by Instance when it is Nothing or has been disposed.
    ''' </summary>
    Private Shared ChildInstance As frmTablaInfo = Nothing

    Private miDataSet As DataSet
    Private _miCapa As clsCapa
    Private misCampos As ArrayList
    Private misValores As DataRow

    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private bTodoOK As Boolean = False
    Private difH, difW As Integer
    ''' <summary>
    ''' Only indices 1 and 2 are read; zero means no width has been remembered yet.
    ''' </summary>
    Private nAnchoCol(2) As Integer

    Public Property MiCapa() As clsCapa
        Get
            Return _miCapa
        End Get
        Set(ByVal Value As clsCapa)
            ' Assigning the same layer again keeps the current field list and caption.
            If _miCapa IsNot Value Then
                _miCapa = Value

                ' MiCapa must be set before InfoValores, because crearDataSet walks this list.
                misCampos = _miCapa.TablaCapa.camposTabla(True)
                Me.Text = _miCapa.Nombre
            End If
        End Set
    End Property

    Public Sub New()
        InitializeComponent()

        ' Border and title bar sizes, so the form height can be derived from the grid's client
        ' height.
        difH = Me.Height - Me.ClientRectangle.Height
        difW = Me.Width - Me.ClientRectangle.Width
    End Sub
    Public Sub InfoValores(ByRef _Valores As DataRow)
        ' Defaults apply only until Deactivate has stored the user's widths.
        If nAnchoCol(1) = 0 Then nAnchoCol(1) = 150
        If nAnchoCol(2) = 0 Then nAnchoCol(2) = 200
        misValores = _Valores

        crearDataSet()
        actualizaTabla()
    End Sub
    Private Sub actualizaTabla()
        DataGrid1.SetDataBinding(miDataSet, "ValorCampos")
        agregarEstiloTabla()
        ' Counts visible fields only, at 20 pixels each (set in agregarEstiloTabla), e.g. 5 fields
        ' give difH + 12 + header height + 100.
        Me.Height = difH + 12 + DataGrid1.AlturaFilaTitulos + miDataSet.Tables("ValorCampos").Rows.Count * DataGrid1.PreferredRowHeight

    End Sub

    Private Sub agregarEstiloTabla()
        With DataGrid1
            ' Clearing keeps one style per call, so repeated InfoValores calls don't stack styles
            ' and Deactivate's TableStyles(0) is the current one.
            .TableStyles.Clear()
            .AllowNavigation = False
            .AllowColResize = True
            .AllowRowResize = False
            .AllowSelect = False
            .AllowSorting = False
            .AlternatingBackColor = Color.PaleGoldenrod
            .CaptionVisible = False
            .ColumnHeadersVisible = True
            .Font = New Font("Arial", 8)
            .HayColSel = False
            .HeaderFont = New Font("Arial", 8, FontStyle.Bold)
            .MultiSelect = False
            .PreferredRowHeight = 20
            .ReadOnly = True
            .RowHeadersVisible = False
            .Titulo_Color1 = Color.LightSeaGreen
            .Titulo_Color2 = Color.FromArgb(255, 221, 236, 254)
        End With

        Dim miTableStyle As New braraZo.ctlDataGridTableStyle(DataGrid1, "ValorCampos")
        With miTableStyle
        End With

        ' Mapping names must match the DataColumn names created in crearDataSet.
        Dim MiColumnTextBox As New braraZo.ctlDataGridTextBoxColumn(miTableStyle, "Campos")
        With MiColumnTextBox
            .HeaderText = "Campo"
            .Width = nAnchoCol(1)
            .Alignment = HorizontalAlignment.Center
            .Resaltada = True
        End With
        miTableStyle.GridColumnStyles.Add(MiColumnTextBox)

        MiColumnTextBox = Nothing
        MiColumnTextBox = New braraZo.ctlDataGridTextBoxColumn(miTableStyle, "Valores")
        With MiColumnTextBox
            .HeaderText = "Valor"
            .Width = nAnchoCol(2)
            .Alignment = HorizontalAlignment.Center
            .Resaltada = True
        End With
        miTableStyle.GridColumnStyles.Add(MiColumnTextBox)

        MiColumnTextBox = Nothing
        DataGrid1.TableStyles.Add(miTableStyle)

    End Sub

    Private Sub crearDataSet()
        Dim miTable As New DataTable("ValorCampos")
        Dim Campo, Valor As DataColumn
        Campo = New DataColumn("Campos", GetType(String))
        Valor = New DataColumn("Valores", GetType(String))
        miDataSet = New DataSet("MiDataSet")

        miTable.Columns.Add(Campo)
        miTable.Columns.Add(Valor)
        miDataSet.Tables.Add(miTable)

        Dim myCampo As funGene.clsCampo
        Dim miRow As DataRow
        Dim sValor As String
        For i As Integer = 0 To misCampos.Count - 1
            myCampo = misCampos(i)
            ' Hidden fields get no grid row.
            If myCampo.Visible Then
                miRow = miTable.NewRow
                miRow.Item("Campos") = myCampo.MiAlias
                ' With no row, aliases are still listed with blank values.
                If misValores Is Nothing Then
                    sValor = ""
                Else
                    ' Looked up by the field's Nombre, while the grid shows its MiAlias.
                    sValor = misValores(myCampo.Nombre).ToString
                End If
                miRow.Item("Valores") = sValor
                miTable.Rows.Add(miRow)
            End If
        Next i

    End Sub


    Public Shared Function Instance() As frmTablaInfo
        If (ChildInstance Is Nothing) OrElse (ChildInstance.IsDisposed) Then
            ChildInstance = New frmTablaInfo
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
    Private Sub frmTablaInfo_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Deactivate
        ' Assumes InfoValores has already added a table style with two columns.
        nAnchoCol(1) = DataGrid1.TableStyles(0).GridColumnStyles(0).Width
        nAnchoCol(2) = DataGrid1.TableStyles(0).GridColumnStyles(1).Width
    End Sub
    Private Sub frmTablaInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmTablaInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bMeMeto = True
    End Sub

End Class
