''' <summary>
''' Shows a DataTable in a read-only grid with custom headers and highlighted rows, and offers
''' actions to close, copy or print a separate RTF text, send the grid to Excel, and show notes. The
''' constructor only stores its arguments. On Load the form sets the UI language, sizes and centres
''' itself, then calls iniFormu, which calls actualizaGrid, which applies the grid settings, binds
''' the table and then styles the columns and rows. Closing the form any other way is routed through
''' the close button's action, so DialogResult ends up OK either way.
''' </summary>
Public Class frmGridDesdeTabla
    Inherits braraZo.ctlFormRelleno
    Private Sub Establecer_Idioma()
        Try
            Dim miResourceManager As Resources.ResourceManager = New Resources.ResourceManager(GetType(frmGridDesdeTabla))
            ' GetString reads the current UI culture, so the culture is set first; a bad culture
            ' name or missing resource ends in the Catch, which passes sIdioma to idiomaError.
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            ' This title is later replaced by sTitulo when iniFormu runs after this method on
            ' Load.
            Me.Text = miResourceManager.GetString("titulo")
        Catch
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

    Private sTitulo As String
    Private miTabla As DataTable
    Private dv_1 As DataView = Nothing '<-- para que tenga valor Nulo

    Private aLineasBold() As Integer
    Private aCabeceras() As String
    Private sTexto_RTF As String
    Private miLista As List(Of String)
    Private _esasNotas_RTF As String
    Private miLetraCelda As Font

    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False

    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

    Public Sub New(ByVal elTitulo As String, ByVal laTabla As DataTable, ByVal lasLineasBold() As Integer, _
               ByVal lasCabeceras() As String, ByVal elTexto_RTF As String, _
               ByVal laLista As List(Of String), ByVal esasNotas_RTF As String, ByVal esaLetra As Font)

        InitializeComponent()
        ' The constructor keeps these references and checks none of them; they are first used on
        ' Load.
        Me.sTitulo = elTitulo
        Me.miTabla = laTabla
        Me.aLineasBold = lasLineasBold
        Me.aCabeceras = lasCabeceras
        Me.sTexto_RTF = elTexto_RTF
        Me.miLista = laLista
        Me._esasNotas_RTF = esasNotas_RTF
        Me.miLetraCelda = esaLetra
    End Sub

    Private Sub actualizaGrid()
        ' Grid settings come before binding so that RowTemplate.Height applies to the rows created
        ' when the data is bound.
        marcaTendencia(DataGridView_1)

        ' Uses the table's own DefaultView, so any sort or filter already set on it shows in the
        ' grid.
        dv_1 = miTabla.DefaultView
        dv_1.AllowDelete = False
        dv_1.AllowEdit = False
        dv_1.AllowNew = False
        DataGridView_1.DataSource = dv_1

        ' Styling runs after binding because the columns exist only once DataSource is set.
        agregarEstiloDataGrid(DataGridView_1)
    End Sub

    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)
        Dim numFila, numColumna As Integer
        numColumna = 0
        For Each col As DataGridViewColumn In Grid.Columns
            numColumna = numColumna + 1
            col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' numColumna is already 1 for the first column, so element 0 of aCabeceras is never
            ' read and the array needs one more element than there are columns.
            col.HeaderText = aCabeceras(numColumna)
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            col.ReadOnly = True

            ' The first column is 175 wide and every other column 125; with four columns the total
            ' is 175 + 3 × 125 = 550.
            col.Width = If(numColumna = 1, 175, 125)
        Next

        DataGridView_1.Columns(0).Frozen = True
        DataGridView_1.Columns(0).DefaultCellStyle.BackColor = Color.FromArgb(255, 192, 192, 192)

        Dim row As DataGridViewRow
        Dim fuenteBold As Font = Nothing

        ' Each value in aLineasBold is a grid row index; an empty array has upper bound -1, so no
        ' row is highlighted.
        For numFila = 0 To aLineasBold.GetUpperBound(0)
            With Grid
                row = .Rows(aLineasBold(numFila))
                row.DefaultCellStyle.BackColor = Color.Beige
                ' A single bold font is built on first use and shared by all highlighted rows.
                If fuenteBold Is Nothing Then fuenteBold = New Font(DataGridView_1.Font, FontStyle.Bold)
                row.DefaultCellStyle.Font = fuenteBold
            End With
        Next

    End Sub

    Function DaButi() As Boolean
        Return False
    End Function

    Private Sub iniFormu()
        Me.Text = sTitulo

        DataGridView_1.ContextMenuStrip = mnuPop
        DataGridView_1.Tag = "Resultados"
        actualizaGrid()

        ' When notes exist they open at load, and button 5, which reopens them, is shown only in
        ' that case.
        If _esasNotas_RTF <> "" Then
            Dim aPos As New System.Drawing.Rectangle(10, 10, 300, 330)
            funGrafos.muestraNotas(_esasNotas_RTF, "No converge el cálculo", aPos, Me)
        End If
        btnAccion_5.Visible = _esasNotas_RTF <> ""

    End Sub

    Private Sub marcaTendencia(ByVal oGrid As DataGridView)
        With oGrid
            .Font = miLetraCelda
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .ColumnHeadersHeight = 30
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersWidth = 25
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False
            .RowTemplate.Height = 20
        End With


    End Sub

    Private Sub btnAccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccion_3.Click, btnAccion_1.Click, btnAccion_2.Click, btnAccion_4.Click, btnAccion_5.Click
        Dim elBoton As Button = sender
        ' The number that getIndex derives from the button's name selects the action below.
        Dim iTag As Integer = funGene.funMisce.getIndex(elBoton.Name)

        Select Case iTag
            Case 1 'cerrar todo
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Hide()
            Case 2 'Copiar los resultados
                Dim dataObject As New DataObject()
                Dim elTexto As String
                Dim elRTF As String

                Using rtb As New RichTextBox

                    ' Passing the RTF through a RichTextBox yields both the RTF and its plain
                    ' text, so the clipboard carries both formats.
                    rtb.Rtf = sTexto_RTF
                    elRTF = rtb.Rtf
                    elTexto = rtb.Text
                End Using

                ' A format is added only when its text is not empty.
                If elRTF.Length > 0 Then dataObject.SetData(DataFormats.Rtf, elRTF)
                If elTexto.Length > 0 Then dataObject.SetData(DataFormats.Text, True, elTexto)

                Clipboard.SetDataObject(dataObject)
            Case 3 'Copiar a Excel
                braraZo.funVarios.grid2Excel(DataGridView_1, True)
            Case 4 'Imprimir
                ' Printing sends the RTF text, not the grid contents.
                Using prn As New braraZo.ctlRichTextBoxPrint
                    With prn
                        .Rtf = sTexto_RTF
                        .Print()
                    End With
                End Using
            Case 5 'mostrar las notas
                If _esasNotas_RTF <> "" Then
                    Dim aPos As New System.Drawing.Rectangle(10, 10, 300, 330)
                    funGrafos.muestraNotas(_esasNotas_RTF, "No converge el cálculo", aPos, Me)
                End If
        End Select
    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any close that did not come from button 1 runs button 1's action first, which sets
        ' bCerrarForm and DialogResult.
        If Not bCerrarForm Then btnAccion_Click(btnAccion_1, New EventArgs)
    End Sub


    Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip()
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()
        Me.Size = New System.Drawing.Size(funGene.funMates.fMin(1000, Screen.PrimaryScreen.Bounds.Width), funGene.funMates.fMin(800, Screen.PrimaryScreen.Bounds.Height))
        ' Centring example: a 1000 by 800 form on a 1920 by 1080 screen is placed at (460, 140).
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        iniFormu()

        bMeMeto = True
        DaButi()

    End Sub
    Private Sub mnuPopExc_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopExc_0.Click
        ' The context-menu item runs the same Excel export as button 3.
        btnAccion_Click(btnAccion_3, e)
    End Sub
End Class
