' Shows the attribute table of a map layer in a grid and keeps the grid's current row and the
' layer's selected element in step. Setting MiCapa copies the layer's table, drops rows whose
' elements are hidden, binds the copy and builds the column styles. Row changes made by the user
' are turned into record numbers and raised through CambioEnTabla, while marcaSelect goes the
' other way and highlights the row of the element selected on the layer. The grid events act only
' after Load has set bMeMeto, so the binding done before the form is shown raises nothing. The
' toolbar buttons and menus share handlers that open the link and properties dialogs and then
' rebuild the grid.
Imports braraZo.ctlDataGridTextBoxColumn
Imports braraZo.ctlDataGrid
Imports funGene.funDataBase
Imports funGene.funForm
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funTablas
Imports system.windows.forms


Partial Public Class frmTabla
    Inherits braraZo.ctlFormRelleno

    Private miDataSet As DataSet

    ''' <summary>
    ''' Layer being shown; every rebuild reads its table through TablaCapa and its elements through
    ''' IConElementos.
    ''' </summary>
    Private _miCapa As clsCapa
    Private miTabla As funGene.clsTabla
    Private numEle As Integer
    ''' <summary>
    ''' Column widths by column position; zero means a width is worked out from the field size, any
    ''' other value is reused as it is.
    ''' </summary>
    Private aAncho() As Integer

    ''' <summary>
    ''' Stays False until the end of Load, so the grid events fired while binding and styling do not
    ''' raise CambioEnTabla.
    ''' </summary>
    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private bTodoOK As Boolean = False

    Private difH As Integer
    Private difW As Integer

    ''' <summary>
    ''' The border sizes are read after InitializeComponent, once the designer has set the form's
    ''' size.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        difH = Me.Height - Me.ClientRectangle.Height
        difW = Me.Width - Me.ClientRectangle.Width
    End Sub

    Public Sub cambiaLinea(ByVal nFila As Integer)
        ' necesita saber que elemento está marcado para seleccionarlo en
        ' la capa

        escribeEnTSTB()

        ' The row index is swapped for the value of the campoRecNo column in that row, so the
        ' event carries a record number rather than a grid position, which may differ once rows
        ' are sorted or hidden.
        nFila = DataGrid1.ContenidoCelda(miTabla.campoRecNo, nFila)

        RaiseEvent CambioEnTabla(nFila)

        numEle = nFila 'para saber que el click está hecho

    End Sub



    ''' <summary>
    ''' Returns the grid row of the first element selected on the layer, or the row that was current
    ''' on entry when none is selected or the layer has no elements.
    ''' </summary>
    Public Function marcaSelect() As Integer
        ' marca en el dataGrid aquel que lo está en el mapa

        Dim i As Integer
        Dim nFila As Integer
        Dim iFilSel As Integer

        iFilSel = DataGrid1.CurrentRowIndex

        ' deselecciona todos los elementos
        DataGrid1.ClearSelection()

        If TypeOf (_miCapa) Is funCapas.IConElementos Then
            ' busca el de la tabla que está marcado y lo selecciona
            For i = 0 To DataGrid1.Filas - 1
                nFila = DataGrid1.ContenidoCelda(miTabla.campoRecNo, i)
                ' Record numbers start at 1 and Item at 0, so record 5 is checked as Item(4).
                If CType(_miCapa, funCapas.IConElementos).Item(nFila - 1).Seleccionado Then
                    DataGrid1.Select(i)
                    escribeEnTSTB()
                    DataGrid1.CurrentRowIndex = i
                    Return i
                End If
            Next
        End If
        Return iFilSel

    End Function

    Private Sub actualizaTabla()

        ' Binding resets the current row, so the counter is rewritten straight after.
        DataGrid1.SetDataBinding(miDataSet, "TablaCapa")

        escribeEnTSTB()

        agregarEstiloTabla()

    End Sub

    Private Sub agregarEstiloTabla()
        '#############################################################################
        '############# Para el datagrid

        With DataGrid1

            .TableStyles.Clear()
            .AllowNavigation = False
            .AllowColResize = True
            .AllowRowResize = False
            .AllowSelect = True
            .AllowSorting = True
            .AlternatingBackColor = Color.PaleGoldenrod
            .CaptionVisible = False
            .ColumnHeadersVisible = True
            .Font = New Font("Arial", 8)
            .HayColSel = False
            .HeaderFont = New Font("Arial", 8, FontStyle.Bold)
            .MultiSelect = False
            .PreferredRowHeight = 20
            .ReadOnly = True
            .RowHeadersVisible = True
            .RowHeaderWidth = 25
            '
            .Titulo_Color1 = Color.LightSeaGreen
            .Titulo_Color2 = Color.FromArgb(255, 221, 236, 254)
        End With

        'control del grid causa generación de datos y visualización
        Dim dtColumna As braraZo.ctlDataGridTextBoxColumn
        Dim tsGrid As braraZo.ctlDataGridTableStyle
        Dim campo As funGene.clsCampo

        tsGrid = New braraZo.ctlDataGridTableStyle(DataGrid1, "TablaCapa")
        ' Crear nuevas columnas

        Dim i As Integer

        i = 0
        ' Each column takes the slot of aAncho at the same position, so aAncho needs one entry per
        ' field of camposTabla(True); crearDataSet sizes it from the copied table.
        For Each campo In miTabla.camposTabla(True)
            dtColumna = New braraZo.ctlDataGridTextBoxColumn(tsGrid, campo.Nombre)
            With dtColumna
                .HeaderText = campo.MiAlias
                .Visible = campo.Visible

                If aAncho(i) = 0 Then
                    ' Six units of width per unit of field size, for example size 20 gives 120,
                    ' which is then passed through fMin with 300 and fMax with 90.
                    Dim nAncho As Integer = campo.Tamaño * 6
                    .Width = fMax(90, fMin(nAncho, 300))
                Else
                    .Width = aAncho(i)
                End If

                ' Numeric fields are right aligned and all other types left aligned.
                If TipoOleDB2TipoDBF(campo.TipoOleDB) = "N" Then
                    .Alignment = HorizontalAlignment.Right
                Else
                    .Alignment = HorizontalAlignment.Left
                End If

            End With
            tsGrid.GridColumnStyles.Add(dtColumna)

            dtColumna = Nothing
            i += 1
        Next

        DataGrid1.TableStyles.Add(tsGrid)

        '#############################################################################
        ' ajustar a lo mínimo las columnas

        DataGrid1.AjustaAnchoTodas()

    End Sub

    ''' <summary>
    ''' Must run before actualizaTabla, because it creates the data set that gets bound and resets
    ''' aAncho.
    ''' </summary>
    Private Sub crearDataSet()

        Dim i As Integer

        Dim TablaCapa As New DataTable("TablaCapa")

        miDataSet = New DataSet("MiDataSet")

        If TypeOf _miCapa Is clsCapaShape Then
            ' For shape layers the DBF data is reloaded only while the table is copied and
            ' unloaded again below.
            CType(_miCapa, clsCapaShape).capaDBFRecarga()
        End If
        TablaCapa = miTabla.Tabla.Copy
        If TypeOf (_miCapa) Is funCapas.IConElementos Then
            ' Walking backwards keeps the indexes still to visit valid while rows are removed; row
            ' i of the table is matched with element i of the layer.
            For i = miTabla.Filas - 1 To 0 Step -1
                If CType(_miCapa, funCapas.IConElementos).Item(i).Visible Then Continue For
                TablaCapa.Rows.RemoveAt(i)
            Next
        End If
        If TypeOf _miCapa Is clsCapaShape Then
            CType(_miCapa, clsCapaShape).capaDBFDescarga()
        End If

        TablaCapa.TableName = "TablaCapa"

        miDataSet.Tables.Add(TablaCapa)

        ' ReDim fills the array with zeros, so after a reload every column gets its width from the
        ' field size again.
        ReDim aAncho(TablaCapa.Columns.Count - 1)

    End Sub

    Public Sub escribeEnTSTB()

        ' For example, current row index 2 in a grid of 10 rows shows "3 de 10".
        ToolStripTextBox1.Text = (DataGrid1.CurrentRowIndex + 1).ToString & " de " & DataGrid1.Filas.ToString

    End Sub

    Private Shared ChildInstance As frmTabla = Nothing
    ''' <summary>
    ''' Keeps one form per application and creates a new one when the previous one has been closed
    ''' and disposed.
    ''' </summary>
    Public Shared Function Instance() As frmTabla
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmTabla
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    Private Sub DataGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.Click

    End Sub

    Private Sub DataGrid1_ClickEnFila(ByVal sender As System.Windows.Forms.Control, ByVal Fila As System.Data.DataRow, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.ClickEnFila

        ' Errors raised while changing line are discarded so they do not leave the click handler.
        Try
            If bMeMeto Then
                cambiaLinea(DataGrid1.CurrentRowIndex)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub DataGrid1_ClickEnColumna(ByVal sender As System.Windows.Forms.Control, ByVal Columna As braraZo.ctlDataGridTextBoxColumn, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.ClickEnColumna
        ' Sorting by a header reorders the rows, so the selected element is looked up again and
        ' made the current row.
        If bMeMeto And DataGrid1.SePuedeOrdenar Then DataGrid1.CurrentRowIndex = marcaSelect()
    End Sub

    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        ' Es como un click cuando estás pulsando una tecla o con el ratón,
        ' Yo lo uso para cambiar de línea
        Try
            If bMeMeto Then
                cambiaLinea(DataGrid1.CurrentRowIndex)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmTabla_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' For example, on a 1920 by 1080 screen the form becomes 960 by 540 and is placed at 480, 270.
    ''' </summary>
    Private Sub frmTabla_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'asigna tamaño al formulario para verlo mejor
        Me.Height = Screen.PrimaryScreen.Bounds.Height \ 2
        Me.Width = Screen.PrimaryScreen.Bounds.Width \ 2
        '
        ' y lo centra
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        ' The grid row is set from the layer before bMeMeto is set, so this first selection raises
        ' no CambioEnTabla.
        marcaSelect()

        bMeMeto = True
    End Sub

    Private Sub frmTabla_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The grid fills the client area left below the toolbar.
        DataGrid1.Height = Me.ClientRectangle.Height - ToolStrip1.Height
    End Sub


    Private Sub mnuTabLink_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTabLink.Click

        Dim dbfDescargar As New Boolean
        ' The reference is kept because miTabla may be replaced below, and the DBF unload has to
        ' act on the table that was reloaded.
        Dim tablaOriginal As funGene.clsTabla = miTabla
        ' Chequear si la tabla que estoy visiualizando es TablaDBF
        If TypeOf miTabla Is clsTablaDBF Then
            If CType(miTabla, clsTablaDBF).SoloEstaLaCabecera Then
                ' Sólo está la cabecera
                If CType(miTabla, clsTablaDBF).DBFrecarga Then
                    ' When only the DBF header is in memory the records are loaded for the dialog,
                    ' and unloaded again at the end only when that load returned True.
                    dbfDescargar = True
                End If

            End If
        End If


        Dim Resp As MsgBoxResult

        Dim miFormTabla2Capa As New frmTabla2Capa(False, "", 2)

        ' The link dialog opens only when the table has rows.
        If miTabla.Tabla.Rows.Count > 0 Then
            miFormTabla2Capa.MiTabla = miTabla
            ' si ha cambiado la tabla
            If miFormTabla2Capa.ShowDialog(Me.Owner) = Windows.Forms.DialogResult.OK Then
                Resp = MsgBox("La capa " & _miCapa.Nombre & " ha cambiado." & vbCrLf & _
                              "¿Guardamos los cambios?", _
                              MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, _
                              "Guardar archivo")
                If Resp = MsgBoxResult.Yes Then
                    ' Only when the layer takes the new table is the grid rebuilt from the layer's
                    ' current table.
                    If _miCapa.cambiaTabla(miFormTabla2Capa.MiTabla) Then
                        miTabla = _miCapa.TablaCapa()
                        crearDataSet()
                        actualizaTabla()

                        marcaSelect()
                    End If
                End If
            End If
        End If

        miFormTabla2Capa.Close()
        miFormTabla2Capa.Dispose()

        If dbfDescargar Then
            CType(tablaOriginal, clsTablaDBF).DBFdescarga()
        End If

    End Sub

    Private Sub mnuTabPropis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTabPropis.Click
        Dim miFormProTab As frmProTabla
        miFormProTab = New frmProTabla(_miCapa)
        Dim i As Integer
        i = 0
        Dim col As DataGridColumnStyle
        Debug.Assert(DataGrid1.TableStyles.Count = 1)
        ' The widths the user has set are saved in column order before the dialog, so the rebuild
        ' below keeps them instead of working them out again.
        For Each col In DataGrid1.TableStyles(0).GridColumnStyles
            aAncho(i) = col.Width
            i += 1
        Next

        If miFormProTab.ShowDialog(Me.Owner) = System.Windows.Forms.DialogResult.OK Then

            actualizaTabla()
            ' a ver quién está marcado y mantenerlo.
            marcaSelect()

        End If

        miFormProTab.Close()
        miFormProTab.Dispose()

    End Sub

    Private Sub mnuTabVolver_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTabVolver.Click
        ' Marks that the close was asked for from the menu or the toolbar before the form is
        ' closed.
        bCerrarForm = True
        Me.Close()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        mnuTabVolver_Click(sender, e)
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' propiedades
        mnuTabPropis_Click(sender, e)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' link a tabla
        mnuTabLink_Click(sender, e)
    End Sub

    Private Sub tsb_Flecha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_Flecha_4.Click, tsb_Flecha_3.Click, tsb_Flecha_2.Click, tsb_Flecha_1.Click
        Dim flecha As ToolStripButton
        flecha = CType(sender, ToolStripButton)

        ' Buttons 1 to 4 go to the first, previous, next and last row.
        Dim iBoton As Integer = getIndex(flecha.Name)
        Dim iReg As Integer = DataGrid1.CurrentRowIndex
        Dim iSelect As Integer
        Select Case iBoton
            Case 1 ' primero
                iSelect = 0
            Case 2 ' anterior
                iSelect = iReg - 1
            Case 3
                iSelect = iReg + 1
            Case 4
                iSelect = DataGrid1.Filas - 1
        End Select

        ' A negative target, such as "previous" on the first row or "last" in an empty grid,
        ' leaves the current row as it is.
        If iSelect >= 0 Then
            DataGrid1.CurrentRowIndex = iSelect
            escribeEnTSTB()
        End If

    End Sub

    ' declaración del evento
    Public Event CambioEnTabla(ByVal nFila As Integer)

    Public Property MiCapa() As clsCapa
        Get
            Return _miCapa
        End Get
        Set(ByVal value As clsCapa)

            ' Assigning the layer already shown does nothing; a different layer reloads the table,
            ' sets the caption and rebuilds the data set, then the binding, in that order.
            If _miCapa IsNot value Then
                _miCapa = value

                miTabla = _miCapa.TablaCapa()

                Me.Text = "Información de elementos de " & _miCapa.Nombre

                crearDataSet()
                actualizaTabla()
            End If

        End Set
    End Property

End Class
