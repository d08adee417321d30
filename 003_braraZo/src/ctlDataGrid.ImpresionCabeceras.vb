' Prints a ctlDataGrid page by page and builds and lays out a tree of stacked column headers from
' "|"-separated header texts. For printing, OnBeginPrint resets the row and column cursors. Each
' OnPrintPage call then draws a title, a header band, as many rows as fit and header borders, and
' advances the cursors. Rows run down the page first; once they are exhausted, printing restarts
' at row 0 with the columns that did not fit across. clsHeaderGenerator turns a DataGridView's
' header texts into a clsHeader tree, which Measure sizes and AcceptRenderer walks for drawing.
Option Strict On
Imports System.Drawing.Printing
Imports funGDI
Imports funParaDataGridView
Imports System.Windows.Forms

Public Class ctlDataGridPrintDocument
    Inherits System.Drawing.Printing.PrintDocument

    Private printFont As Font
    Private headerFont As Font
    Private dataGridToPrint As ctlDataGrid
    ''' <summary>
    ''' Page count used to wrap npp back toward zero each time npp reaches it.
    ''' </summary>
    Private privNP As Integer
    ''' <summary>
    ''' Index of the next data row to print; carried from one page to the next.
    ''' </summary>
    Private CurRow As Integer
    ''' <summary>
    ''' First column of the current horizontal band of columns; only moves once every row has been
    ''' printed for the band.
    ''' </summary>
    Private CurCol As Integer
    ''' <summary>
    ''' Column that did not fit on the current page; 0 means every remaining column fitted.
    ''' </summary>
    Private NextFirstCol As Integer
    Private npp As Integer
    Public Property NumberOfPagesPreviewed() As Integer
        Get
            NumberOfPagesPreviewed = privNP
        End Get
        Set(ByVal value As Integer)
            privNP = value
        End Set
    End Property
    Public Sub New(ByVal dataGridToPrint As ctlDataGrid, ByVal NP As Integer)
        MyBase.New()
        Me.dataGridToPrint = dataGridToPrint
        privNP = NP
    End Sub

    ''' <summary>
    ''' Runs once per print or preview job, so each run starts again from row 0 and column 0 with
    ''' the grid's current fonts.
    ''' </summary>
    Protected Overrides Sub OnBeginPrint(ByVal ev As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(ev)
        ' Initialize the row to start printing.
        CurRow = 0
        CurCol = 0
        NextFirstCol = 0
        npp = 0

        ' Set up the print font.
        headerFont = dataGridToPrint.HeaderFont
        printFont = dataGridToPrint.Font

    End Sub

    ''' <summary>
    ''' Each call prints one page, using only the first table style; every column style must cast to
    ''' ctlDataGridTextBoxColumn or the casts below throw.
    ''' </summary>
    Protected Overrides Sub OnPrintPage(ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim ts As DataGridTableStyle = dataGridToPrint.TableStyles(0)
        Dim filaAlt As Single = 0
        Dim nMargenH As Single = 0
        Dim nLineSalto As Integer = 0
        Dim colLeft As Single = ev.MarginBounds.Left
        Dim rowTop As Single = ev.MarginBounds.Top
        ' Starts as the full margin height and is reduced by the title height once the title is
        ' drawn.
        Dim AnchoPagina As Single = ev.MarginBounds.Height
        Dim gridLine As New Pen(dataGridToPrint.GridLineColor)
        Dim headerPen As New Pen(dataGridToPrint.HeaderForeColor)
        Dim headerbg As New SolidBrush(dataGridToPrint.HeaderBackColor)
        Dim headerfg As New SolidBrush(dataGridToPrint.HeaderForeColor)
        MyBase.OnPrintPage(ev)

        ' Cleared on every page so it stays 0 unless a column overflows on this page.
        NextFirstCol = 0
        npp += 1

        Dim stitulo As String
        If Not dataGridToPrint.TablaEx Is Nothing Then
            stitulo = dataGridToPrint.TablaEx.Titulo
        Else
            stitulo = dataGridToPrint.Nombre
        End If
        ' The title comes from the extended table when one is set, otherwise from the grid name;
        ' the returned box height pushes the grid down.
        Dim rBox As RectangleF = funGDI.funGDI.pintaTexto(ev.Graphics, colLeft, rowTop, stitulo, New Font("Arial", 12, FontStyle.Bold), Color.Black, funGDI.funGDI.AlineacionesTexto.LR, 0, True)
        AnchoPagina = ev.MarginBounds.Height - rBox.Height
        rowTop += rBox.Height

        ' Calculate the number of rows per page. 
        filaAlt = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)
        Dim topMargin As Integer = CInt(rowTop)
        Dim leftMargin As Integer = CInt(colLeft)
        Dim colWidth As Integer
        Dim rowHeight As Integer
        Dim rowCount As Integer
        Dim rowsPerPage As Integer
        Dim col As Integer
        ' Header band height is the grid's header row height plus 6 of padding.
        Dim nFilaCabeceras As Integer = dataGridToPrint.AlturaFilaTitulos + 6

        ' Print the column headers.
        For col = CurCol To ts.GridColumnStyles.Count - 1
            With CType(ts.GridColumnStyles(col), ctlDataGridTextBoxColumn)
                If .Visible Then
                    ' Regular columns get 20 of padding over their style width, and separator
                    ' columns get none; a 80-wide column therefore takes 100.
                    colWidth = CType(IIf(TypeOf (ts.GridColumnStyles(col)) Is ctlDataGridSeparadorColumn, 0, 20), Integer)
                    colWidth += ts.GridColumnStyles(col).Width

                    ' A column reaching the right margin begins the next band, unless it is the
                    ' band's first column, so an over-wide column still prints instead of never
                    ' advancing. With a right margin of 700, leftMargin 650 and colWidth 100, 750
                    ' >= 700 sets NextFirstCol.
                    If leftMargin + colWidth >= ev.MarginBounds.Right And col <> CurCol Then
                        NextFirstCol = col
                        Exit For
                    End If
                    ' Zero-width columns draw nothing and do not move the x position.
                    If colWidth > 0 Then
                        rBox = New RectangleF(leftMargin, topMargin, colWidth, nFilaCabeceras)
                        ev.Graphics.FillRectangle(headerbg, rBox)
                        dataGridToPrint.pintaTextoCabecera(ev.Graphics, rBox, col)

                        leftMargin += colWidth
                    End If
                End If
            End With
        Next

        rowHeight = ts.PreferredRowHeight + 4

        ' Rows that fit below the title, minus the rows the header band occupies. With AnchoPagina
        ' 900, rowHeight 24 and a 30-high header, CInt(37.5) rounds to 38, 30 \ 24 is 1, giving
        ' 37.
        rowsPerPage = CInt(CSng(AnchoPagina / rowHeight)) - nFilaCabeceras \ rowHeight

        topMargin += nFilaCabeceras
        ' Print the rows.
        For rowCount = CurRow To rowsPerPage + CurRow - 1

            If rowCount >= dataGridToPrint.Filas() Then
                Exit For
            End If
            Dim sb As Brush
            ' Stripes follow the absolute row index, so the alternation continues correctly across
            ' pages.
            If rowCount Mod 2 = 0 Then
                sb = New SolidBrush(dataGridToPrint.BackColor)
            Else
                sb = New SolidBrush(dataGridToPrint.AlternatingBackColor)
            End If
            leftMargin = CInt(colLeft)

            For col = CurCol To ts.GridColumnStyles.Count - 1
                With CType(ts.GridColumnStyles(col), ctlDataGridTextBoxColumn)
                    If .Visible Then

                        colWidth = CType(IIf(TypeOf (ts.GridColumnStyles(col)) Is ctlDataGridSeparadorColumn, 0, 20), Integer)
                        colWidth += ts.GridColumnStyles(col).Width

                        ' Uses the same stop test as the header loop so cells line up under the
                        ' headers printed on this page.
                        If leftMargin + colWidth >= ev.MarginBounds.Right And col <> CurCol Then
                            Exit For
                        End If
                        If colWidth > 0 Then
                            rBox = New RectangleF(leftMargin, topMargin, colWidth, rowHeight)
                            ' Separator columns are filled solid in the grid line colour with no
                            ' text or border.
                            If TypeOf (ts.GridColumnStyles(col)) Is ctlDataGridSeparadorColumn Then
                                ev.Graphics.FillRectangle(New SolidBrush(dataGridToPrint.GridLineColor), rBox)
                            Else
                                ev.Graphics.FillRectangle(sb, rBox)
                                ev.Graphics.DrawRectangle(gridLine, rBox.Left, rBox.Top, rBox.Width, rBox.Height)
                                dataGridToPrint.pintaTextoDatos(ev.Graphics, rBox, col, rowCount)
                            End If
                            leftMargin += colWidth
                        End If
                    End If
                End With
            Next
            topMargin += rowHeight
        Next

        '// Put a border (rectangle) around the headers.
        topMargin = CInt(rowTop)
        leftMargin = CInt(colLeft)

        For col = CurCol To ts.GridColumnStyles.Count - 1
            With CType(ts.GridColumnStyles(col), ctlDataGridTextBoxColumn)
                If .Visible Then
                    colWidth = CType(IIf(TypeOf (ts.GridColumnStyles(col)) Is ctlDataGridSeparadorColumn, 0, 20), Integer)
                    colWidth += ts.GridColumnStyles(col).Width
                    If leftMargin + colWidth >= ev.MarginBounds.Right And col <> CurCol Then
                        Exit For
                    End If
                    If colWidth > 0 Then
                        If Not TypeOf (ts.GridColumnStyles(col)) Is ctlDataGridSeparadorColumn Then

                            rBox = New RectangleF(leftMargin, topMargin, colWidth, nFilaCabeceras)
                            ev.Graphics.DrawRectangle(Pens.Black, rBox.Left, rBox.Top, rBox.Width, rBox.Height)

                        End If
                        leftMargin += colWidth
                    End If
                End If
            End With
        Next

        ' After the loop, rowCount is one past the last printed row, or the total row count if the
        ' data ran out.
        CurRow = rowCount
        If (npp >= privNP) Then
            npp -= privNP
        End If
        ' Rows are printed first; when they run out and a column overflowed, the next page
        ' restarts at row 0 from that column.
        If CurRow < dataGridToPrint.Filas() Then
            ev.HasMorePages = True
        Else
            If NextFirstCol = 0 Then
                ev.HasMorePages = False
            Else
                CurRow = 0
                CurCol = NextFirstCol
                ev.HasMorePages = True
            End If
        End If
        gridLine.Dispose()
        headerPen.Dispose()
        headerbg.Dispose()
        headerfg.Dispose()

    End Sub
End Class

Public Class ctlDataGridTableStyle
    Inherits DataGridTableStyle

    Private _textoNulo As String = ""
    Public Property NullText As String
        Get
            Return _textoNulo
        End Get
        Set(value As String)
            _textoNulo = value
        End Set
    End Property
    ''' <summary>
    ''' Maps the style to table sTabla and copies the grid's appearance and behaviour settings onto
    ''' it.
    ''' </summary>
    Public Sub New(ByVal oGrid As DataGrid, ByVal sTabla As String)
        MyBase.New()
        MappingName = sTabla

        AllowSorting = oGrid.AllowSorting
        AlternatingBackColor = oGrid.AlternatingBackColor
        BackColor = oGrid.BackColor
        ColumnHeadersVisible = oGrid.ColumnHeadersVisible
        ForeColor = oGrid.ForeColor
        GridLineColor = oGrid.GridLineColor
        GridLineStyle = oGrid.GridLineStyle
        HeaderBackColor = oGrid.HeaderBackColor
        HeaderFont = oGrid.HeaderFont
        HeaderForeColor = oGrid.HeaderForeColor
        LinkColor = oGrid.LinkColor
        PreferredColumnWidth = oGrid.PreferredColumnWidth
        PreferredRowHeight = oGrid.PreferredRowHeight
        Me.ReadOnly = oGrid.ReadOnly
        RowHeadersVisible = oGrid.RowHeadersVisible
        RowHeaderWidth = oGrid.RowHeaderWidth
        SelectionBackColor = oGrid.SelectionBackColor
        SelectionForeColor = oGrid.SelectionForeColor
    End Sub
End Class

''' <summary>
''' Node of the stacked header tree; the root has a blank name, and ColumnId -1 means no grid column
''' is attached.
''' </summary>
Public Class clsHeader
    Public Nombre As String = ""
    Public Children As New List(Of clsHeader)
    Public X As Integer
    Public Y As Integer
    Public Width As Integer
    Public Height As Integer
    Public ColumnId As Integer = -1

    ''' <summary>
    ''' Visits the whole subtree depth-first, children before the parent, and renders only nodes
    ''' that have a column and a non-blank name.
    ''' </summary>
    Public Sub AcceptRenderer(objRenderer As clsHeaderDecorator)
        'Iterar en orden de izquierda a derecha, de abajo a arriba
        For Each objHeader In Children
            objHeader.AcceptRenderer(objRenderer)
        Next

        'Este es el que tiene capacidad para saber renderizar los que contiene
        If ColumnId <> -1 And Not String.IsNullOrEmpty(Nombre.Trim()) Then
            objRenderer.Render(Me)
        End If
    End Sub

    ''' <summary>
    ''' Sets Width, Y and Height recursively; a node's width is the sum of its children's widths,
    ''' and a leaf takes its column's width, or 0 if the column is hidden.
    ''' </summary>
    Public Sub Measure(objGrid As DataGridView, iY As Integer, iHeight As Integer)
        Dim bColumnId As Boolean = False
        Width = 0
        If Children.Count > 0 Then
            Dim iNewY As Integer
            ' A blank-named node takes no header row of its own, so its children start at the same
            ' Y.
            If String.IsNullOrEmpty(Nombre.Trim()) Then
                iNewY = iY
            Else
                iNewY = iY + iHeight
            End If
            For Each objChild In Children
                objChild.Measure(objGrid, iNewY, iHeight)
                Width += objChild.Width
                ' The node adopts the ColumnId of the first child that gives it a positive width,
                ' meaning its first visible descendant.
                If Not bColumnId And Width > 0 Then
                    ColumnId = objChild.ColumnId
                    bColumnId = True
                End If
            Next
        ElseIf ColumnId >= 0 AndAlso objGrid.Columns(ColumnId).Visible Then
            Width = objGrid.Columns(ColumnId).Width
        End If

        Y = iY
        If Children.Count = 0 Then
            'En caso de que sea hoja, lo ponemos hasta abajo
            Height = objGrid.ColumnHeadersHeight - iY
        Else
            Height = iHeight
        End If
    End Sub

End Class

Public Class clsHeaderGenerator
    Implements IStackedHeaderGenerator

    ''' <summary>
    ''' Created on the first Instance call and reused afterwards.
    ''' </summary>
    Private Shared objInstance As clsHeaderGenerator = Nothing
    Public Shared Function Instance() As clsHeaderGenerator
        If objInstance Is Nothing Then
            objInstance = New clsHeaderGenerator()
        End If
        Return objInstance
    End Function

    ''' <summary>
    ''' Splits each column's HeaderText on "|". The first part is grouped under the root through a
    ''' case-sensitive dictionary; deeper parts are matched against the current node's children,
    ''' ignoring case. X is the sum of the widths of all earlier columns, hidden ones included. For
    ''' "Ventas|Q1" (width 50) then "Ventas|Q2", Ventas gets X 0, Q1 X 0 and Q2 X 50.
    ''' </summary>
    Public Function GenerateStackedHeader(objGridView As System.Windows.Forms.DataGridView) As clsHeader Implements IStackedHeaderGenerator.GenerateStackedHeader

        Dim bExiste As Boolean
        Dim objHeaderRoot As New clsHeader()
        Dim objDiccChildren As New Dictionary(Of String, clsHeader)
        Dim iContador As Integer = 0

        For Each objColumn As DataGridViewColumn In objGridView.Columns
            Dim sHeaderText As String = objColumn.HeaderText
            Dim PartesHeader As String() = sHeaderText.Split(New Char() {"|"c})
            If PartesHeader.Length > 0 Then
                Dim sPadre As String = PartesHeader(0)

                Dim objPadre As clsHeader
                If objDiccChildren.ContainsKey(sPadre) Then
                    objPadre = objDiccChildren(sPadre)
                Else
                    objPadre = New clsHeader() With {.Nombre = sPadre, .X = iContador}
                    objHeaderRoot.Children.Add(objPadre)
                    objDiccChildren(sPadre) = objPadre
                    ' A top-level group keeps the index of the first column that created it; later
                    ' columns with the same first part reuse it.
                    objPadre.ColumnId = objColumn.Index
                End If

                Dim objAbuelo As clsHeader = Nothing
                For i As Integer = 1 To PartesHeader.Length - 1
                    sPadre = PartesHeader(i)

                    'Tenemos que buscar primero si presenta en el resto de hijos
                    bExiste = False
                    For Each objHijo As clsHeader In objPadre.Children
                        If String.Compare(objHijo.Nombre, sPadre, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                            bExiste = True
                            objAbuelo = objPadre
                            objPadre = objHijo
                            Exit For
                        End If
                    Next

                    ' The last part always gets its own node carrying this column's index. If that
                    ' name already existed at the last level, the new node is added beside the
                    ' match, under the match's parent, so repeated paths such as "A|B" twice
                    ' produce two B leaves under A.
                    If Not bExiste Or i = PartesHeader.Length - 1 Then
                        Dim objChild = New clsHeader() With {.Nombre = sPadre, .X = iContador}
                        Dim objPadreNuevo As clsHeader = objChild
                        objPadreNuevo.ColumnId = objColumn.Index
                        If bExiste And i = PartesHeader.Length - 1 And Not objAbuelo Is Nothing Then
                            'Se enlaza con el padre que se quedó y no debe crearse su hijo porque sería para contener el ColumnId
                            objAbuelo.Children.Add(objPadreNuevo)
                        Else
                            objPadre.Children.Add(objPadreNuevo)
                        End If
                        objPadre = objPadreNuevo
                    End If
                Next
            End If
            iContador += objColumn.Width
        Next
        Return objHeaderRoot
    End Function

End Class
