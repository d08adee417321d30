Imports System.ComponentModel

''' <summary>
''' Base de las vistas en columnas (TreeListView): pinta la cabecera con las columnas, lleva las
''' barras de desplazamiento (en píxeles) y deja a la clase hija pintar las filas en DrawItems.
''' </summary>
Public MustInherit Class View
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' Scroll values are in pixels. HScroll.Value is the horizontal offset that shifts the header
    ''' here and the cells drawn by the subclass.
    ''' </summary>
    Protected WithEvents HScroll As New HScrollBar
    Protected WithEvents VScroll As New VScrollBar
    Private WithEvents mColumns As New ColumnCollection
    Private nRowHeight As Integer
    ''' <summary>
    ''' nFilas is the row count last reported through SetRowCount. It alone sets the vertical bar's
    ''' range.
    ''' </summary>
    Private nFilas As Integer

    Public Sub New()
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
        Me.BackColor = SystemColors.Window
        HScroll.Dock = DockStyle.Bottom
        VScroll.Dock = DockStyle.Right
        Me.Controls.Add(HScroll)
        Me.Controls.Add(VScroll)
        ' HeaderHeight is derived from this value and is 2 pixels taller. OnFontChanged recomputes
        ' it.
        nRowHeight = Me.Font.Height + 4
    End Sub

    ''' <summary>Columnas de la vista; la primera lleva el árbol.</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Columns As ColumnCollection
        Get
            Return mColumns
        End Get
    End Property

    ''' <summary>Alto de cada fila, según la fuente.</summary>
    <Browsable(False)> Public ReadOnly Property RowHeight As Integer
        Get
            Return nRowHeight
        End Get
    End Property

    ''' <summary>Alto de la cabecera de columnas.</summary>
    <Browsable(False)> Public ReadOnly Property HeaderHeight As Integer
        Get
            Return nRowHeight + 2
        End Get
    End Property

    ''' <summary>Pinta las filas en el área r (bajo la cabecera).</summary>
    Protected MustOverride Sub DrawItems(ByVal g As Graphics, ByVal r As Rectangle)

    ''' <summary>La clase hija dice cuántas filas ha pintado, para ajustar las barras.</summary>
    Protected Sub SetRowCount(ByVal n As Integer)
        nFilas = n
        ' Called by the subclass while it paints, so the vertical range follows what was actually
        ' drawn, including expanded children.
        ajustaBarras()
    End Sub

    Private Sub ajustaBarras()
        Dim nAncho As Integer = 0
        For Each c As Column In mColumns
            nAncho += c.Width
        Next
        ' Usable width excludes the vertical bar. Usable height also excludes the horizontal bar
        ' and the header band.
        Dim wUtil As Integer = Math.Max(1, Me.ClientSize.Width - VScroll.Width)
        Dim hUtil As Integer = Math.Max(1, Me.ClientSize.Height - HScroll.Height - HeaderHeight)
        ajustaBarra(HScroll, nAncho, wUtil)
        ajustaBarra(VScroll, nFilas * nRowHeight + 2, hUtil)
    End Sub

    ''' <summary>
    ''' With Maximum = total − 1 and LargeChange = visible, the largest value the user can scroll to
    ''' is total − visible. For example, 500 pixels of content with 200 visible gives Maximum 499
    ''' and values up to 300.
    ''' </summary>
    Private Shared Sub ajustaBarra(ByVal b As ScrollBar, ByVal nTotal As Integer, ByVal nVisible As Integer)
        b.Minimum = 0
        b.LargeChange = nVisible
        b.SmallChange = Math.Max(1, nVisible \ 10)
        b.Maximum = Math.Max(0, nTotal - 1)
        ' The bar is disabled when everything fits, but it stays docked and keeps its space.
        b.Enabled = nTotal > nVisible
        ' This clamps a value left too large after the content shrinks or the control grows. With
        ' a value of 300, if the visible part grows to 400 on a total of 500, the value drops to
        ' 100.
        If b.Value > Math.Max(0, nTotal - nVisible) Then b.Value = Math.Max(0, nTotal - nVisible)
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        MyBase.OnFontChanged(e)
        ' Only the row height is updated here. The vertical range is corrected on the next paint,
        ' when the subclass calls SetRowCount.
        nRowHeight = Me.Font.Height + 4
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        ajustaBarras()
    End Sub

    Private Sub mColumns_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles mColumns.Changed
        ajustaBarras()
        Me.Invalidate()
    End Sub

    Private Sub barra_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles HScroll.Scroll, VScroll.Scroll
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' Taking focus on click lets the control, marked Selectable, receive keyboard input.
        Me.Focus()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.Clear(Me.BackColor)
        ' Rows are clipped to the area below the header and clear of both bars, so DrawItems
        ' cannot paint over them.
        Dim rFilas As New Rectangle(0, HeaderHeight, Math.Max(0, Me.ClientSize.Width - VScroll.Width), Math.Max(0, Me.ClientSize.Height - HScroll.Height - HeaderHeight))
        g.SetClip(rFilas)
        DrawItems(g, rFilas)
        g.ResetClip()

        ' Cabecera
        Dim x As Integer = -HScroll.Value
        ' The header is drawn after the rows and shifted by the same horizontal offset, so it
        ' stays aligned with the cells.
        For Each c As Column In mColumns
            Dim r As New Rectangle(x, 0, c.Width, HeaderHeight)
            ControlPaint.DrawButton(g, r, ButtonState.Normal)
            TextRenderer.DrawText(g, c.Text, Me.Font, r, SystemColors.ControlText,
                                  TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            x += c.Width
        Next
        MyBase.OnPaint(e)
    End Sub

End Class
