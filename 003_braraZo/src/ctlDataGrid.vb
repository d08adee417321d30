' Extends the Windows Forms DataGrid with its own gradient-filled column header band, per-flag
' limits on resizing and row selection, column auto-sizing from measured header and cell text, and
' events for text changes and clicks on row or column headers. Clicks, current-cell changes and
' edit starts store the active row and column in nFila and nColu. OnMouseUp reads them to raise
' ClickEnColumna or ClickEnFila, and pintaFilas uses nColu with bHayColSel to tint the selected
' header. Most members index TableStyles(0) and cast its columns to ctlDataGridTextBoxColumn, so a
' table style built from those columns must exist before they run. Row counts and cell values come
' from the CurrencyManager for DataSource and DataMember.
Imports funGene.clsTrad.TradTxt
Imports funGene.clsTrad

Imports funGDI.funGDI
Imports funGDI.funRelleno
Imports funGene
Imports funGDI
Imports <xmlns:ns="clsTabla.xsd">
Imports System.Drawing
Imports System.ComponentModel



<DefaultProperty("Text"), _
 DefaultEvent("Click"), _
 Designer("System.Windows.Forms.Design.ParentControlDesigner, System.Design", GetType(System.ComponentModel.Design.IDesigner))> _
Public Class ctlDataGrid
    Inherits System.Windows.Forms.DataGrid

    Private bSeSelecciona As Boolean
    Private bMultiSeleccion As Boolean
    ''' <summary>
    ''' Set by HitCellTest only when the click landed on a column header; pintaFilas then tints
    ''' column nColu, and ColumnStartedEditing clears it.
    ''' </summary>
    Private bHayColSel As Boolean = False
    Private bHayLinSel As Boolean = False
    Private bReDimFila As Boolean
    Private bRedimColu As Boolean
    ''' <summary>
    ''' Chooses between the custom header painting in OnPaint plus the full repaint on scroll, and
    ''' the plain base painting.
    ''' </summary>
    Private bCabeceraPerso As Boolean = True
    ''' <summary>
    ''' Used only by NumFilasTitulo to scale the header font; the band height itself comes from
    ''' HeaderFont.Height.
    ''' </summary>
    Private nNumFilasTitulo As Integer = 2
    ''' <summary>
    ''' Captured from HeaderFont once in the constructor. NumFilasTitulo rebuilds HeaderFont from
    ''' this base rather than from the current HeaderFont, so setting it again does not compound the
    ''' size, and header text is always measured and drawn with this font.
    ''' </summary>
    Private miFuenteTitulos As Font
    ''' <summary>
    ''' Row and column of the last click, current cell or edit start; -1 marks a header or a hit
    ''' outside the cells, which OnMouseUp uses to tell header clicks apart.
    ''' </summary>
    Private nFila As Integer
    Private nColu As Integer
    Private nAnchoFijo As Integer
    Private nFilasFijas As Integer = 0
    Private miTabla As funGene.clsTabla = Nothing
    Private bAllowNew As Boolean
    ''' <summary>
    ''' Raised by EndEdit, ColumnStartedEditing and OnTextChanged with the text box text of the cell
    ''' at numFil, numCol.
    ''' </summary>
    Public Shadows Event CambioEnTexto(ByVal sender As System.Windows.Forms.Control, ByVal numFil As Integer, ByVal numCol As Integer, ByVal sTexto As String)
    Public Shadows Event ClickEnFila(ByVal sender As System.Windows.Forms.Control, ByVal Fila As DataRow, ByVal e As MouseEventArgs)
    Public Shadows Event ClickEnColumna(ByVal sender As System.Windows.Forms.Control, ByVal Columna As ctlDataGridTextBoxColumn, ByVal e As MouseEventArgs)

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de llamar a InitializeComponent()
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        ' UserPaint with AllPaintingInWmPaint and DoubleBuffer lets OnPaint draw the base grid and
        ' then the header over it in one buffered pass without flicker.
        Me.SetStyle(ControlStyles.UserMouse, True)
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        miFuenteTitulos = Me.HeaderFont
        bAllowNew = True
    End Sub

    <DefaultValue(GetType(Boolean), "True"), Browsable(True)> _
    Public Property AllowColResize() As Boolean
        Get
            Return bRedimColu
        End Get
        Set(ByVal Value As Boolean)
            bRedimColu = Value
        End Set
    End Property

    Public Property AllowNew() As Boolean
        Get
            Return bAllowNew
        End Get
        Set(ByVal Value As Boolean)
            bAllowNew = Value
        End Set
    End Property

    <Browsable(True), DefaultValue(GetType(Boolean), "True")> _
    Public Property AllowRowResize() As Boolean
        Get
            Return bReDimFila
        End Get
        Set(ByVal Value As Boolean)
            bReDimFila = Value
        End Set
    End Property


    <Browsable(True), DefaultValue(GetType(Boolean), "True")> _
    Public Property AllowSelect() As Boolean
        Get
            Return bSeSelecciona
        End Get
        Set(ByVal Value As Boolean)
            bSeSelecciona = Value
        End Set
    End Property
    Public ReadOnly Property AlturaFilaTitulos() As Integer
        Get
            Return Me.HeaderFont.Height
        End Get

    End Property
    Private _tiGradiente As tipoGradiente = funRelleno.tipoGradiente.ForwardDiagonal
    Public Property Titulo_Relleno() As funGDI.funRelleno.tipoGradiente
        Get
            Return _tiGradiente
        End Get
        Set(ByVal Value As funGDI.funRelleno.tipoGradiente)
            _tiGradiente = Value
        End Set
    End Property
    Private _tiColor1 As Color = Color.Silver
    Public Property Titulo_Color1() As Color
        Get
            Return _tiColor1
        End Get
        Set(ByVal Value As Color)
            _tiColor1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Initialised from the base HeaderBackColor as the instance is built, so the default gradient
    ''' runs from silver to the stock header colour.
    ''' </summary>
    Private _tiColor2 As Color = MyBase.HeaderBackColor
    Public Property Titulo_Color2() As Color
        Get
            Return _tiColor2
        End Get
        Set(ByVal Value As Color)
            _tiColor2 = Value
        End Set
    End Property

    Private _tiColorSel As Color = Color.AntiqueWhite
    Public Property Titulo_ColorSel() As Color
        Get
            Return _tiColorSel
        End Get
        Set(ByVal Value As Color)
            _tiColorSel = Value
        End Set
    End Property

    Public ReadOnly Property ColuSel() As Integer
        Get
            ' Returns 0 when no header is selected, which matches column 0, so callers that need
            ' to tell the two apart should check HayColSel.
            If bHayColSel Then
                Return nColu
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property FilaSel() As Integer
        Get
            Return nFila

        End Get
    End Property

    <Browsable(True), DefaultValue(GetType(Boolean), "False")> _
    Public Property HayColSel() As Boolean
        Get
            Return bHayColSel
        End Get
        Set(ByVal Value As Boolean)
            bHayColSel = Value
        End Set
    End Property

    Public Property FilasFijas() As Integer
        Get
            Return nFilasFijas
        End Get
        Set(ByVal Value As Integer)
            ' SE QUEDAN FIJAS
            nFilasFijas = funMates.fMax(0, funMates.fMin(Value, _
                                    funMates.fMin(5, Filas)))
        End Set
    End Property

    <DefaultValue(GetType(Boolean), "True"), Browsable(True)> _
    Public Property MultiSelect() As Boolean
        Get
            Return bMultiSeleccion
        End Get
        Set(ByVal Value As Boolean)
            bMultiSeleccion = Value
        End Set
    End Property

    Public ReadOnly Property Nombre() As String
        Get
            Return Me.TableStyles.Item(0).MappingName
        End Get
    End Property
    <DefaultValue(GetType(Integer), "1"), Browsable(True)> _
    Public Property NumFilasTitulo() As Integer
        Get
            Return nNumFilasTitulo
        End Get
        Set(ByVal Value As Integer)
            Dim g As Graphics = Me.CreateGraphics
            Dim nAltura As Single

            nNumFilasTitulo = Value
            ' Example: with a title font 13 units high and Value 2, nAltura is 2 * 13 - 8 = 18;
            ' the next line combines it with the one-line height through funMates.fMax before it
            ' is used as the new header font size in points.
            nAltura = nNumFilasTitulo * miFuenteTitulos.GetHeight(g) - 8

            nAltura = funMates.fMax(nAltura, miFuenteTitulos.GetHeight(g))
            HeaderFont = New Font(FontFamily.GenericSerif, _
                                          nAltura, _
                                          FontStyle.Regular, GraphicsUnit.Point)
            g.Dispose()
        End Set
    End Property

    Public ReadOnly Property Tabla() As DataTable
        Get
            Try
                ' A DataSet source resolves to the table named by TablaEx.Nombre when TablaEx is
                ' set, else to its first table; any other source type, or any exception on the
                ' way, gives Nothing.
                If TypeOf (Me.DataSource) Is DataTable Then
                    Return Me.DataSource
                ElseIf TypeOf (Me.DataSource) Is DataView Then
                    Return CType(Me.DataSource, DataView).Table
                ElseIf TypeOf (Me.DataSource) Is DataSet Then
                    If TablaEx Is Nothing Then
                        Return CType(Me.DataSource, DataSet).Tables(0)
                    Else
                        Return CType(Me.DataSource, DataSet).Tables(TablaEx.Nombre)
                    End If
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property TablaEx() As funGene.clsTabla
        Get
            Return miTabla
        End Get
        Set(ByVal Value As funGene.clsTabla)
            miTabla = Value
        End Set
    End Property

    Public Function AjustaAnchoColumna(ByVal nCol As Integer) As Boolean
        Dim nAncho As Integer
        Dim nAnchoCol As Integer
        Dim miCol As ctlDataGridTextBoxColumn

        miCol = Me.TableStyles(0).GridColumnStyles(nCol)
        ' Hidden columns are collapsed to zero width. AutoSize 1 sizes from the header text only;
        ' AutoSize 2 also measures every bound cell, but only when rows exist. Both add 4 pixels
        ' to the measured width and combine it with the current Width through funMates.fMax.
        If miCol.Visible = False Then
            miCol.Width = 0
        ElseIf miCol.AutoSize > 0 Then
            nAncho = miCol.Width
            nAnchoCol = calculaAnchoCabecera(miCol)
            nAncho = funMates.fMax(nAncho, nAnchoCol + 4)
            If miCol.AutoSize = 2 And Filas() > 0 Then
                nAnchoCol = calculaAnchoDatos(miCol)
                nAncho = funMates.fMax(nAncho, nAnchoCol + 4)
            End If

            miCol.Width = nAncho
        End If
    End Function

    Public Function AjustaAnchoTodas() As Boolean
        Dim i As Integer
        For i = 0 To Me.TableStyles(0).GridColumnStyles.Count - 1
            AjustaAnchoColumna(i)
        Next
    End Function

    Private Function anchoFijo() As Integer
        Dim i As Integer
        ' Sums the row header width and the widths of columns marked Anclada, caching the total in
        ' nAnchoFijo as well as returning it.
        nAnchoFijo = Me.RowHeaderWidth
        For i = 0 To Me.TableStyles(0).GridColumnStyles.Count - 1
            If CType(Me.TableStyles(0).GridColumnStyles(i), ctlDataGridTextBoxColumn).Anclada Then
                nAnchoFijo = nAnchoFijo + Me.TableStyles(0).GridColumnStyles(i).Width
            End If
        Next i
        Return nAnchoFijo
    End Function

    Private Function calculaAnchoCabecera(ByVal nCol As Integer) As Integer
        Dim miColumna As ctlDataGridTextBoxColumn
        miColumna = Me.TableStyles(0).GridColumnStyles(nCol)
        Return calculaAnchoCabecera(miColumna)
    End Function

    Private Function calculaAnchoCabecera(ByVal miCol As ctlDataGridTextBoxColumn) As Integer
        Dim nAncho As Integer = 0
        Dim g As Graphics = Me.CreateGraphics
        Dim sTitulo As String
        Dim miFuente As Font
        Dim sTexto() As String


        sTitulo = miCol.HeaderText
        ' An empty header gives 0. Otherwise the title is split on "|" into lines, measured in
        ' bold when the column is Resaltada, and padded by 4; e.g. a widest line of 60 pixels
        ' returns 64, and AjustaAnchoColumna then uses 68.
        If sTitulo <> "" Then
            If miCol.Resaltada Then
                miFuente = New Font(miFuenteTitulos, FontStyle.Bold)
            Else
                miFuente = miFuenteTitulos
            End If
            sTexto = funMatriz.TrozosEnMatriz(sTitulo, "|")
            nAncho = calculaAnchoTexto(g, miFuente, sTexto) + 4
        End If
        g.Dispose()

        Return nAncho
    End Function


    Private Function calculaAnchoColumna(ByVal nCol As Integer) As Integer
        Dim miColumna As ctlDataGridTextBoxColumn
        miColumna = Me.TableStyles(0).GridColumnStyles(nCol)
        Return calculaAnchoColumna(miColumna)
    End Function
    Private Function calculaAnchoColumna(ByVal miCol As ctlDataGridTextBoxColumn) As Integer
        Dim nAnchoCabecera As Integer = 0
        Dim nAnchoDatos As Integer = 0
        Dim nAnchoCol As Integer = 0
        Dim g As Graphics = Me.CreateGraphics

        ' Combines the header width and the widest data width through funMates.fMax; the Graphics
        ' created here is only disposed, since both helpers create their own.
        nAnchoCol = funMates.fMax(Me.calculaAnchoCabecera(miCol), Me.calculaAnchoDatos(miCol))
        g.Dispose()

        Return nAnchoCol
    End Function

    Private Function calculaAnchoDatos(ByVal nCol As Integer) As Integer
        Dim miColumna As ctlDataGridTextBoxColumn
        miColumna = Me.TableStyles(0).GridColumnStyles(nCol)
        Return calculaAnchoDatos(miColumna)
    End Function

    Private Function calculaAnchoDatos(ByVal miCol As ctlDataGridTextBoxColumn) As Integer
        Dim i As Integer
        Dim nAncho As Integer = 0
        Dim sContenidoAux As String

        Dim g As Graphics = Me.CreateGraphics
        ' Walks every row of the binding list and measures each cell string with the grid Font,
        ' not the header font, so the cost grows with the row count.
        For i = 0 To Me.Filas - 1
            sContenidoAux = Me.ContenidoCelda(miCol, i)
            nAncho = funMates.fMax(nAncho, _
                                calculaAnchoTexto(g, Me.Font, sContenidoAux))
        Next
        g.Dispose()
        Return nAncho
    End Function

    Public Sub ClearSelection()
        Me.ResetSelection()
    End Sub
    Public Function ContenidoCelda(ByVal nCol As Integer, ByVal nFil As Integer) As String
        Dim miColumna As ctlDataGridTextBoxColumn
        miColumna = Me.TableStyles(0).GridColumnStyles(nCol)
        Return ContenidoCelda(miColumna, nFil)
    End Function
    Public Function ContenidoCelda(ByVal miCol As ctlDataGridTextBoxColumn, ByVal nFil As Integer) As String

        ' Reads through the CurrencyManager for the current DataSource and DataMember, so nFil is
        ' a position in the bound list, in sorted view order when the list is a sorted view.
        Return miCol.ContenidoCelda(Me.BindingContext(Me.DataSource, Me.DataMember), nFil)
    End Function
    Public Function ContenidoCelda(ByVal sCampo As String, ByVal nFil As Integer) As String
        Dim miColumna As DataGridColumnStyle
        ' Matches the column by MappingName; when no column of the first table style maps sCampo,
        ' an empty string is returned.
        For Each miColumna In Me.TableStyles.Item(0).GridColumnStyles
            If miColumna.MappingName = sCampo Then
                Return Me.ContenidoCelda(miColumna, nFil)
            End If
        Next
        Return ""
    End Function

    Public Overloads Sub EndEdit()
        Dim numCol As Integer = Me.CurrentCell.ColumnNumber
        Dim numFil As Integer = Me.CurrentCell.RowNumber
        Dim miColumna As DataGridColumnStyle = Me.TableStyles.Item(0).GridColumnStyles.Item(numCol)

        If TypeOf (miColumna) Is ctlDataGridTextBoxColumn Then
            ' When the cell is still being edited, listeners get the text before the column
            ' commits it, and then again after EndEdit, so one commit can raise CambioEnTexto
            ' twice.
            If CType(miColumna, ctlDataGridTextBoxColumn).IsInEdit Then
                RaiseEvent CambioEnTexto(Me, numFil, numCol, CType(miColumna, ctlDataGridTextBoxColumn).TextBox.Text())
            End If
            CType(miColumna, ctlDataGridTextBoxColumn).EndEdit()
            RaiseEvent CambioEnTexto(Me, numFil, numCol, CType(miColumna, ctlDataGridTextBoxColumn).TextBox.Text())

        Else
            ' Columns of other types are committed through the base EndEdit with shouldAbort
            ' False, without raising CambioEnTexto.
            Me.EndEdit(miColumna, numFil, False)
        End If


    End Sub

    <Description("Devuelve el número de filas en el DataGrid")> _
    Public Function Filas() As Integer
        Try
            ' Any failure to reach a CurrencyManager, such as no DataSource, yields 0 rows instead
            ' of an exception.
            Filas = Me.BindingContext(Me.DataSource, Me.DataMember).Count
        Catch ex As Exception
            Filas = 0
        End Try

    End Function

    Private Sub HitCellTest()
        Dim hti As System.Windows.Forms.DataGrid.HitTestInfo
        Dim cp As Point
        Dim miColumna As ctlDataGridTextBoxColumn

        ' The mouse position is read at call time rather than taken from event arguments, so this
        ' must run while handling the click it describes.
        cp = Me.PointToClient(MousePosition)
        hti = Me.HitTest(cp.X, cp.Y)

        Me.nFila = Me.CurrentCell.RowNumber
        Me.nColu = Me.CurrentCell.ColumnNumber

        ' A hit outside any column (row header or empty area) stores the hit row with column -1. A
        ' hit on a column header stores row -1 and the column only when that column is
        ' Seleccionable; otherwise the current cell values read above stay.
        If hti.Column = -1 Then
            Me.nFila = hti.Row
            Me.nColu = hti.Column
        ElseIf hti.Row = -1 Then
            miColumna = Me.TableStyles(0).GridColumnStyles(hti.Column)
            If miColumna.Seleccionable Then
                Me.nFila = hti.Row
                Me.nColu = hti.Column
            End If
        End If

        If hti.Type = DataGrid.HitTestType.ColumnHeader Then
            bHayColSel = True
        Else
            bHayColSel = False
        End If
        ' Repaints so the header tint follows the new bHayColSel and nColu.
        Invalidate()
    End Sub

    Public Function imprimeMe() As Boolean
        Try
            Dim ficImp As ctlDataGridPrintDocument
            Dim fichPre As ctlVistaPrevia
            Dim resultado As DialogResult
            Dim sTab As String

            ' The print document takes this grid and -1. Its name uses the TablaEx title when one
            ' is set, else the mapping name of the first table style, and it uses the printer
            ' settings shared through clsSetupImpresion.
            ficImp = New ctlDataGridPrintDocument(Me, -1)

            If Not miTabla Is Nothing Then
                sTab = miTabla.Titulo
            Else
                sTab = Nombre
            End If
            ficImp.DocumentName = "Tabla " & sTab
            ficImp.PrinterSettings = clsSetupImpresion.PrinterSettings

            fichPre = New ctlVistaPrevia()
            fichPre.Document = ficImp
            resultado = fichPre.ShowDialog()
            ' Printing happens only after the preview dialog closes with OK; cancelling returns
            ' False, and any exception is shown in a message box and also returns False.
            If resultado = Windows.Forms.DialogResult.OK Then
                ficImp.Print()
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show("Se ha producido un error - " & ex.Message)
        End Try

        Return False
    End Function

    Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)

        Me.nFila = Me.CurrentCell.RowNumber
        Me.nColu = Me.CurrentCell.ColumnNumber
        ' si no se admite el alta de nuevas filas y 
        ' el currentRowIndex es mayor que la ultima fila, 
        ' se elimina esta
        Dim filaVista As DataRowView = Nothing
        ' The view row is looked up only for an index inside the bound list; for a header position
        ' or an index past the end, filaVista stays Nothing and nothing is removed.
        If nFila >= 0 AndAlso nFila < Filas() Then filaVista = TryCast(CType(Me.BindingContext(Me.DataSource, Me.DataMember), CurrencyManager).List(nFila), DataRowView)
        If Not bAllowNew AndAlso filaVista IsNot Nothing AndAlso filaVista.IsNew Then
            ' When AllowNew is False, moving the current cell onto the row the grid appends for
            ' new entries (a row view still being added) removes that row from the binding. Rows
            ' already in the list stay, whenever they were bound or added.
            Me.BindingContext(Me.DataSource, Me.DataMember).RemoveAt(nFila)
        End If

        ' The base handler, and so the CurrentCellChanged event, runs only for a real cell with
        ' both indexes at zero or above.
        If nColu >= 0 And nFila >= 0 Then
            MyBase.OnCurrentCellChanged(e)
        End If
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        ' Records the hit row, column and header selection before the base click handling.
        Me.HitCellTest()
        MyBase.OnMouseClick(e)

    End Sub

    Protected Overrides Sub OnKeyDown(ByVal ke As KeyEventArgs)
        MyBase.OnKeyDown(ke)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)

        If e.Shift Then
            Select Case e.KeyCode
                Case Keys.PageUp, Keys.PageDown
                    ' With Shift held, paging would extend the row selection. When selection is
                    ' off, it is cleared; when only single selection is allowed, it is cleared and
                    ' just the current row is selected again.
                    If Not Me.bSeSelecciona Then
                        Me.ClearSelection()
                    ElseIf Not Me.bMultiSeleccion Then
                        Me.ClearSelection()
                        Me.Select(Me.CurrentRowIndex)
                    End If

            End Select
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Dim miHitInfo As DataGrid.HitTestInfo
        Dim miPunto As Point
        miPunto = New Point(e.X, e.Y)
        miHitInfo = Me.HitTest(miPunto)

        ' In VB, And binds tighter than Or, so this reads as (column resize disallowed and the hit
        ' is a column border) or (row resize disallowed and the hit is a row border). Returning
        ' before the base call stops the grid from starting the drag at all.
        If Not bRedimColu And miHitInfo.Type = DataGrid.HitTestType.ColumnResize Or _
           Not bReDimFila And miHitInfo.Type = DataGrid.HitTestType.RowResize Then

            Exit Sub
        End If

        MyBase.OnMouseDown(e)

        ' Unselects the row the base handler just selected when selection is turned off, so clicks
        ' still move the current cell without highlighting a row.
        If Me.Filas > 0 Then
            If Not Me.bSeSelecciona Then
                Me.UnSelect(Me.CurrentRowIndex)
            End If
        End If

    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        ' Without MultiSelect the base never sees mouse moves, so dragging cannot extend a
        ' selection over several rows; any other move handling in the base is skipped too.
        If Me.bMultiSeleccion Then
            MyBase.OnMouseMove(e)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        Dim miHitInfo As DataGrid.HitTestInfo
        Dim miPunto As Point
        Dim nFilaAux As Integer
        Dim miColumna As ctlDataGridTextBoxColumn
        Dim dr As DataRow
        Dim dt As DataTable
        MyBase.OnMouseUp(e)

        ' Applies the same selection rules as the Shift paging keys, so a click cannot leave more
        ' rows selected than the flags allow.
        If Me.Filas > 0 Then
            If Not Me.bSeSelecciona Then
                Me.ClearSelection()
            ElseIf Not Me.bMultiSeleccion Then
                Me.ClearSelection()
                Me.Select(Me.CurrentRowIndex)
            End If
        End If

        ' Row -1 with a valid column is a column header click; column -1 with a valid row is a row
        ' header click. A click on a cell, where both are valid, raises neither event.
        If Me.nFila = -1 Then
            If Me.nColu >= 0 Then
                miColumna = Me.TableStyles(0).GridColumnStyles(Me.nColu)
                RaiseEvent ClickEnColumna(Me, miColumna, e)
            End If
        ElseIf Me.nColu = -1 AndAlso Me.nFila >= 0 Then

            dt = Me.Tabla
            If Not dt Is Nothing Then
                ' The row passed to ClickEnFila is found by the binding Position, not by the
                ' clicked row: the row of the view item there (sorted order, or the row being
                ' added). dr is Nothing when no DataTable resolves or the list is empty.
                nFilaAux = Me.BindingContext(Me.DataSource, Me.DataMember).Position
                If nFilaAux >= 0 Then
                    dr = CType(Me.BindingContext(Me.DataSource, Me.DataMember).Current, DataRowView).Row
                Else
                    dr = Nothing
                End If
            Else
                dr = Nothing
            End If

            RaiseEvent ClickEnFila(Me, dr, e)
        End If
    End Sub


    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        If Me.bCabeceraPerso Then
            pintaFilas(pe)
        Else
            MyBase.OnPaint(pe)
        End If
    End Sub

    Private Sub pintaFilas(ByVal e As PaintEventArgs)
        Dim gr As Graphics = e.Graphics
        Dim ev As PaintEventArgs = New PaintEventArgs(gr, e.ClipRectangle)
        Dim micelda As Rectangle
        Dim miray As Rectangle
        Dim miBrocha As System.Drawing.Brush
        Dim numCol As Integer
        Dim nBanda As Integer
        Dim nDx As Integer
        Dim nFin As Integer
        Dim nIniFila As Integer
        Dim nPosy As Integer
        Dim nAltura As Integer
        Dim nAnchoCol As Integer
        Dim nLeft As Integer

        ' The base grid is painted first and the custom header is drawn over its header area. A
        ' fresh PaintEventArgs wraps the same Graphics and clip rectangle.
        MyBase.OnPaint(ev)

        nAltura = Me.HeaderFont.Height
        ' The header band starts below the caption when it shows: the caption is as tall as its
        ' font or its 16-pixel buttons, plus 2.
        nPosy = IIf(Me.CaptionVisible, funMates.fMax(Me.CaptionFont.Height, 16) + 2, 0)

        ' Skips the header work when the invalid area lies wholly below the header band.
        If e.ClipRectangle.Top < nPosy + nAltura Then
            If Me.RowHeadersVisible Then
                nLeft = Me.RowHeaderWidth + 4
            Else
                nLeft = 4
            End If
            ' Only the columns in view are drawn, starting from the first visible one; nLeft
            ' starts 4 pixels past the row header, or at 4 when row headers are hidden.
            For numCol = Me.FirstVisibleColumn To Me.FirstVisibleColumn + Me.VisibleColumnCount - 1
                If numCol = Me.FirstVisibleColumn Then
                    ' The first visible column may be partly scrolled off, so its visible width is
                    ' taken from the right edge of its cell bounds in the current row; with no
                    ' rows the full column width is used.
                    If Me.Filas > 0 Then
                        nFin = Me.GetCellBounds(Me.CurrentCell.RowNumber, numCol).Right
                    Else
                        nFin = Me.TableStyles(0).GridColumnStyles(numCol).Width + nLeft - 4
                    End If
                    nAnchoCol = nFin - nLeft - 1
                Else
                    nAnchoCol = Me.TableStyles(0).GridColumnStyles(numCol).Width
                End If
                nFin = nAnchoCol + 2
                If numCol = Me.FirstVisibleColumn Then
                    ' Widens the first header cell 4 pixels to the left, back over the offset
                    ' given to nLeft. Example with RowHeaderWidth 35 and a later column 75 wide:
                    ' nLeft 39, nAnchoCol 75, nFin 77, giving a cell at x 41, 74 wide and nAltura
                    ' + 3 high.
                    nDx = -4
                Else
                    nDx = 0
                End If
                micelda = New Rectangle(nLeft + 2 + nDx, nPosy + 3, nFin - 3 - nDx, _
                            nAltura + 3)
                If micelda.Width * micelda.Height > 0 Then
                    ' The selected header gets the selection colour as the second gradient colour;
                    ' all others use Titulo_Color2.
                    If Me.bHayColSel AndAlso numCol = Me.nColu Then
                        miBrocha = devuelveBrocha(micelda, _
                                            _tiGradiente, _
                                            _tiColor1, _tiColorSel, False, 20)
                    Else
                        miBrocha = devuelveBrocha(micelda, _
                                            _tiGradiente, _
                                            _tiColor1, _tiColor2, False, 20)
                    End If
                    gr.FillRectangle(miBrocha, micelda)
                    gr.DrawRectangle(New System.Drawing.Pen(Me.GridLineColor), micelda)
                    ' The last visible column's border rectangle is one pixel narrower than the
                    ' others.
                    If Me.FirstVisibleColumn + Me.VisibleColumnCount - 1 = numCol Then
                        miray = New Rectangle(nLeft + 1 + nDx, nPosy + 2, _
                            nFin - nDx - 1, nAltura + 6)
                    Else
                        miray = New Rectangle(nLeft + 1 + nDx, nPosy + 2, _
                            nFin - nDx + 0, nAltura + 6)
                    End If
                    ControlPaint.DrawBorder3D(gr, miray, Border3DStyle.SunkenOuter, Border3DSide.Top)
                    pintaTextoCabecera(gr, micelda, numCol)
                End If
                nLeft = nLeft + nAnchoCol
            Next

        End If

    End Sub

    Public Sub pintaTextoCabecera(ByVal G As Graphics, ByVal rs As RectangleF, _
            ByVal nCol As Integer)
        Dim miColumna As ctlDataGridTextBoxColumn
        Dim sTitulo As String
        Dim miFuente As Font
        Dim rsTam As RectangleF
        Dim nTam As Integer
        Dim nLeft, nTop As Single
        Dim sTexto() As String
        Dim alinea As AlineacionesTexto


        miColumna = Me.TableStyles(0).GridColumnStyles(nCol)
        sTitulo = miColumna.HeaderText
        ' Separator columns and empty titles get no header text; titles use "|" as the line break,
        ' as in calculaAnchoCabecera.
        If sTitulo <> "" AndAlso Not TypeOf (miColumna) Is ctlDataGridSeparadorColumn Then
            If miColumna.Resaltada Then
                miFuente = New Font(miFuenteTitulos, FontStyle.Bold)
            Else
                miFuente = miFuenteTitulos
            End If

            sTexto = funMatriz.TrozosEnMatriz(sTitulo, "|")
            nTam = calculaAnchoTexto(G, miFuente, sTexto)
            ' The first line is centred half a line plus 3 below the top, the others follow it.
            nTop = rs.Top + Me.Font.GetHeight(G) / 2 + 3
            ' When the cell is narrower than the measured text less 3, the text is anchored at the
            ' left edge with CR instead of centred; e.g. a 50-pixel cell and 60-pixel text gives
            ' 50 < 57, so CR.
            If rs.Width < nTam - 3 Then
                alinea = AlineacionesTexto.CR
                nLeft = rs.Left
            Else
                alinea = AlineacionesTexto.CC
                nLeft = rs.Left + rs.Width / 2 + 3
            End If

            rsTam = pintaTexto(G, nLeft, nTop, _
                 sTexto, miFuente, Me.HeaderForeColor, alinea, 0)
        End If

    End Sub

    Public Sub pintaTextoDatos(ByVal G As Graphics, ByVal rs As RectangleF, _
           ByVal nCol As Integer, ByVal nFil As Integer)
        Dim miColumna As ctlDataGridTextBoxColumn
        Dim nTop, nLeft As Single
        Dim sTexto As String
        Dim alinea As AlineacionesTexto

        miColumna = Me.TableStyles(0).GridColumnStyles(nCol)

        sTexto = Me.ContenidoCelda(miColumna, nFil)
        nTop = rs.Top + rs.Height / 2
        ' Left alignment maps to CR anchored 3 pixels inside the left edge, centre to CC at the
        ' midpoint plus 3, and right (the remaining case) to CL 3 pixels inside the right edge;
        ' the text is vertically centred in rs.
        Select Case miColumna.Alignment
            Case HorizontalAlignment.Left
                alinea = funGDI.funGDI.AlineacionesTexto.CR
                nLeft = rs.Left + 3
            Case HorizontalAlignment.Center
                alinea = funGDI.funGDI.AlineacionesTexto.CC
                nLeft = rs.Left + rs.Width / 2 + 3
            Case Else
                alinea = funGDI.funGDI.AlineacionesTexto.CL
                nLeft = rs.Left + rs.Width - 3
        End Select

        rs = funGDI.funGDI.pintaTexto(G, nLeft, nTop, _
                sTexto, Me.Font, Me.HeaderForeColor, alinea, 0, True)

    End Sub

    Protected Overrides Sub ColumnStartedEditing(ByVal bounds As Rectangle)
        Dim sTexto As String
        Me.nFila = Me.CurrentCell.RowNumber
        Me.nColu = Me.CurrentCell.ColumnNumber
        ' Starting an edit drops any column header selection and repaints so its tint goes away.
        If bHayColSel Then
            bHayColSel = False
            Me.Invalidate()
        End If

        MyBase.ColumnStartedEditing(bounds)
        If nFila >= 0 And nColu >= 0 Then
            ' The cast assumes the edited column is a ctlDataGridTextBoxColumn; listeners receive
            ' the text box contents as editing begins.
            sTexto = CType(Me.TableStyles(0).GridColumnStyles(nColu), ctlDataGridTextBoxColumn).TextBox.Text()
            RaiseEvent CambioEnTexto(Me, nFila, nColu, sTexto)
        End If

    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        Dim sTexto As String
        MyBase.OnTextChanged(e)
        ' Raises CambioEnTexto only while nFila and nColu point at a cell, reading the text box of
        ' column nColu.
        If nFila >= 0 And nColu >= 0 Then
            sTexto = CType(Me.TableStyles(0).GridColumnStyles(nColu), ctlDataGridTextBoxColumn).TextBox.Text()
            RaiseEvent CambioEnTexto(Me, nFila, nColu, sTexto)
        End If

    End Sub

    Public Function SePuedeOrdenar() As Boolean
        ' Reports the sorting setting of the first table style, not the grid-level AllowSorting.
        Return MyBase.TableStyles(0).AllowSorting
    End Function

    Private Sub DataGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.CurrentCellChanged

    End Sub

    Private Sub DataGrid_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Scroll
        ' The custom header is drawn over the base painting, so the whole control is repainted on
        ' scroll to keep header cells lined up with the shifted columns.
        If bCabeceraPerso Then
            Me.Invalidate()
        End If
    End Sub
End Class
