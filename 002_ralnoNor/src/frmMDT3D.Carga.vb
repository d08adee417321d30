' Builds and fills a project form that loads a terrain-model project (`ElProyecto3D`) into its
' controls and keeps a single reusable copy of the form. `Instance` creates the form or reuses it,
' and the constructor records the view and the model source. `cargaProyecto` then copies project
' values into the controls: layer combos, spinners, bounds, file locks and state flags. It also
' calls `cargaDatosPro3D`, the refresh handler, `cargaTabla_2` and `DaButi`, in that order.
' `agregarEstiloDataGrid` picks a column layout for the line table `miTablaLin` or the body table
' `miTablaPol` from the grid's Tag. `cambiaLinea` maps a grid row back to a line element and
' raises `CambioEnTabla`.
Imports ralnoNor.braraZo
Imports ralnoNor.funGene
Imports ralnoNor.funGene.funDeclara
Imports ralnoNor.brimeTec


Imports ralnoNor.funGDI
Imports ralnoNor.funTrasero

Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Data.OleDb

Partial Public Class frmMDT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cached form shared by every caller of `Instance`; it is replaced only once it is Nothing or
    ''' disposed.
    ''' </summary>
    Private Shared ChildInstance As frmMDT3D = Nothing
#Region "Eventos y Declaraciones del Proyecto"
    Public ReadOnly Property PreparadoParaMeter() As Boolean
        Get
            Return True
        End Get
    End Property
    Private aLitos As New ArrayList

    Private misRaster As New ArrayList
    ''' <summary>
    ''' Three flags, indexes 0 to 2. `cargaProyecto` sets index 0 when the contacts file exists and
    ''' index 2 when the bodies file exists, and always sets index 1 to True.
    ''' </summary>
    Private aEstado(2) As Boolean
#End Region
#Region "Declaraciones Propiedades al Proyecto "
    Public Property CapaCuerpos() As brimeTec.clsCapaShape
        Get
            Return oQueCuerpos
        End Get
        Set(ByVal value As brimeTec.clsCapaShape)
            oQueCuerpos = value
        End Set
    End Property
#End Region
#Region "Atencion Eventos Gestion Panel"
    ''' <summary>
    ''' A new form is built only when none exists or the cached one is disposed. Otherwise the
    ''' existing form is returned and brought to front, and the `oVista` passed on that call is not
    ''' applied to it.
    ''' </summary>
    Public Shared Function Instance(ByVal oVista As clsVista) As frmMDT3D
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmMDT3D(oVista)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    Public Sub New(ByVal oVista As clsVista)

        _miVista = oVista
        ' The model source is `sMDTInfo` unless that is empty, in which case `sMDE25` is used.
        eseMDT = IIf(funDeclara.sMDTInfo = "", funDeclara.sMDE25, funDeclara.sMDTInfo)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub
#End Region

#Region "Sentencias y conexiones a contenidos "

    ''' <summary>
    ''' `Grid.Tag` must be set, because its text chooses the layout. "Polilineas" builds three
    ''' numeric columns from `miTablaLin`; any other tag builds name, ID and path columns from
    ''' `miTablaPol`. The tag text also names the table style.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As ctlDataGrid)
        Dim sGRID As String = Grid.Tag.ToString
        With Grid
            .TableStyles.Clear()
            .CaptionVisible = False
            .AllowNavigation = False
            .AllowColResize = False
            .AllowRowResize = False
            .AllowSelect = False
            .AllowSorting = False
            .AlternatingBackColor = Color.FromArgb(255, 255, 236, 221)
            .MultiSelect = False
            .PreferredRowHeight = 16
            .ReadOnly = False
            .RowHeaderWidth = 15
            .ColumnHeadersVisible = True
            .NumFilasTitulo = 1
            .HayColSel = False
            .Titulo_Color1 = Color.FromArgb(255, 255, 192, 192)
            .Titulo_Color2 = Color.MistyRose
            .HeaderForeColor = Color.DarkBlue
            .AllowNew = False
            .FilasFijas = 0
        End With
        Dim oTStyle As New ctlDataGridTableStyle(Grid, sGRID)
        With oTStyle
        End With
        Dim oCol As System.Data.DataColumn
        If sGRID = "Polilineas" Then
            With miTablaLin
                ' `Recno` and `Largo` are read-only; only `IDE` can be edited by the user.
                oCol = .Columns.Item("Recno")
                Dim CE As New ctlDataGridTextBoxColumnSoloNumeros(oTStyle, oCol.ColumnName)
                With CE
                    .Alignment = HorizontalAlignment.Right
                    .HeaderText = "Núm. interno"
                    .ReadOnly = True
                    .Width = 80
                End With
                oTStyle.GridColumnStyles.Add(CE)
                CE = Nothing

                oCol = .Columns.Item("Largo")
                CE = New ctlDataGridTextBoxColumnSoloNumeros(oTStyle, oCol.ColumnName)
                With CE
                    .Alignment = HorizontalAlignment.Right
                    .HeaderText = "Longitud"
                    .ReadOnly = True
                    .Width = 70
                End With
                oTStyle.GridColumnStyles.Add(CE)
                CE = Nothing
                oCol = .Columns.Item("IDE")
                CE = New ctlDataGridTextBoxColumnSoloNumeros(oTStyle, oCol.ColumnName)
                With CE
                    .Alignment = HorizontalAlignment.Right
                    .ReadOnly = False
                    .Width = 70
                End With
                oTStyle.GridColumnStyles.Add(CE)
                CE = Nothing
            End With

        Else
            With miTablaPol
                ' `Nombre` is read-only and `IDE` is editable.
                oCol = .Columns.Item("Nombre")
                Dim CE As New ctlDataGridTextBoxColumn(oTStyle, oCol.ColumnName)
                With CE
                    .Alignment = HorizontalAlignment.Left
                    .ReadOnly = True
                    .Width = 120
                End With
                oTStyle.GridColumnStyles.Add(CE)
                CE = Nothing

                oCol = .Columns.Item("IDE")
                Dim CN As New ctlDataGridTextBoxColumnSoloNumeros(oTStyle, oCol.ColumnName)
                With CN
                    .Alignment = HorizontalAlignment.Right
                    .ReadOnly = False
                    .Width = 90
                End With
                oTStyle.GridColumnStyles.Add(CN)
                CN = Nothing

                ' `Path` stays in the style but is hidden with zero width. It holds the full file
                ' path that `cargaTabla_2` compares to skip duplicates.
                oCol = .Columns.Item("Path")
                CE = New ctlDataGridTextBoxColumn(oTStyle, oCol.ColumnName)
                With CE
                    .Alignment = HorizontalAlignment.Left
                    .ReadOnly = True
                    .Visible = False
                    .Width = 0
                End With
                oTStyle.GridColumnStyles.Add(CE)
                CE = Nothing
            End With
        End If
        ' The style is attached only after all its columns have been added.
        Grid.TableStyles.Add(oTStyle)
    End Sub

    ''' <summary>
    ''' `nFila` arrives as a grid row index and is replaced by the value in column 0, which is
    ''' 1-based, hence the `- 1`. For example, a row whose first cell holds 7 selects `Item(6)`.
    ''' Nothing happens unless the line layer is the view's active layer and exposes elements. No
    ''' event is raised for an element that is already selected.
    ''' </summary>
    Public Sub cambiaLinea(ByVal nFila As Integer)
        If Not _miVista Is Nothing AndAlso _miVista.Count > 0 Then
            If Not ElProyecto3D.CapaLin Is Nothing Then
                If ElProyecto3D.CapaLin Is _miVista.capaActiva Then
                    If TypeOf ElProyecto3D.CapaLin Is brimeTec.funCapas.IConElementos Then
                        nFila = ctlDataGrid_1.ContenidoCelda(0, nFila)
                        Dim oLin = CType(ElProyecto3D.CapaLin, brimeTec.funCapas.IConElementos).Item(nFila - 1)
                        If Not oLin Is Nothing AndAlso Not oLin.Seleccionado Then

                            RaiseEvent CambioEnTabla(oLin)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "Microsoft Codigo Generado por Windows "
    Public WithEvents Label11 As System.Windows.Forms.Label


#End Region

#Region "Cargando"

    ''' <summary>
    ''' Both spinners range from `PasoMalla` to ten times that, in steps of `PasoMalla`; for
    ''' example, 5 gives 5 to 50 by 5. Limits are set before `Value`, which must fall within them or
    ''' `NumericUpDown` throws.
    ''' </summary>
    Private Sub cargaDatosPro3D()
        With ElProyecto3D

            NumericUpDown_1.Minimum = .PasoMalla
            NumericUpDown_1.Maximum = .PasoMalla * 10
            NumericUpDown_1.Increment = .PasoMalla
            NumericUpDown_1.Value = .PasoDef
            NumericUpDown_2.Minimum = .PasoMalla
            NumericUpDown_2.Maximum = .PasoMalla * 10
            NumericUpDown_2.Increment = .PasoMalla
            NumericUpDown_2.Value = .PasoCon

            ' The `_11` and `_12` boxes show the maximum corner; `_21` and `_22` show the minimum.
            txtDatos_11.Text = .miRect.xMax.ToString
            txtDatos_12.Text = .miRect.yMax.ToString
            txtDatos_21.Text = .miRect.xMin.ToString
            txtDatos_22.Text = .miRect.yMin.ToString
        End With

    End Sub

    Private Sub cargaProyecto()
        cmbDatos_1.SelectedIndex = -1
        If ElProyecto3D.nombreCapa1 <> "" AndAlso cmbDatos_1.Items.Count > 0 Then
            ' Each combo item wraps a `clsCapaShape` in `oDato`. Items are matched by full file
            ' name. The loop does not stop at the first match, so every match calls `meteCapa` and
            ' the last one stays selected.
            For Each oCap3d In cmbDatos_1.Items
                Dim nVTDO As funGene.funDeclara.vTipoDuploObjeto = oCap3d
                Dim olas = CType(nVTDO.oDato, clsCapaShape)
                If (olas.Archivo.NombreCompleto = ElProyecto3D.nombreCapa1) Then
                    cmbDatos_1.SelectedItem = oCap3d
                    ElProyecto3D.meteCapa(1, olas)
                End If
            Next
        End If

        cmbDatos_2.SelectedIndex = -1
        If ElProyecto3D.nombreCapa2 <> "" AndAlso cmbDatos_2.Items.Count > 0 Then
            For Each oCap3d In cmbDatos_2.Items
                Dim nVTDO As funGene.funDeclara.vTipoDuploObjeto = oCap3d
                Dim olas = CType(nVTDO.oDato, clsCapaShape)
                If (olas.Archivo.NombreCompleto = ElProyecto3D.nombreCapa2) Then
                    cmbDatos_2.SelectedItem = oCap3d
                    ElProyecto3D.meteCapa(2, olas)
                End If
            Next
        End If

        ' With no zone directory, the current directory is used and the search button's handler
        ' runs as if clicked.
        If ElProyecto3D.oDirZona = "" Then
            ElProyecto3D.oDirZona = funGene.dirActual
            cmdBuscar_Click(cmdBuscar_0, New System.EventArgs)
        Else
            txtBuscar_0.Text = ElProyecto3D.oDirZona
        End If

        cargaDatosPro3D()
        aMDT = Nothing
        miTablaLin.Clear()
        ' The contacts file counts as present only if it is named and `buscaDir` finds it.
        ' Otherwise it is reset to an `Archivos\*.mdb` pattern under the zone. That concatenation
        ' assumes `oDirZona` ends with a separator.
        If ElProyecto3D.ArchiContactos <> "" AndAlso funGene.buscaDir(ElProyecto3D.ArchiContactos, vbNormal) <> "" Then
            chkCandado_1.Checked = True
            aEstado(0) = True
        Else
            ElProyecto3D.ArchiContactos = ElProyecto3D.oDirZona & "Archivos\*.mdb"
            chkCandado_1.Checked = False
            aEstado(0) = False
        End If
        aEstado(1) = True


        miTablaPol.Clear()
        If ElProyecto3D.ArchiCuerpos <> "" AndAlso funGene.buscaDir(ElProyecto3D.ArchiCuerpos, vbNormal) <> "" Then
            chkCandado_2.Checked = True
            aEstado(2) = True
        Else
            ElProyecto3D.ArchiCuerpos = ElProyecto3D.oDirZona & "Archivos\*.shp"
            chkCandado_2.Checked = False
            aEstado(2) = False
        End If

        ' `ComboBox_1` needs at least one item here, or setting index 0 throws.
        ComboBox_1.SelectedIndex = 0

        If aEstado(0) Then
            picEstado_1.BackgroundImage = My.Resources.gear_ok
        Else
            picEstado_1.BackgroundImage = My.Resources.gear_delete
        End If
        If txtBuscar_0.Text = "" Then
            ElProyecto3D.misPerfiles.Clear()

        End If
        ' `HayCambios` is cleared only after the refresh and table load, so changes made while
        ' loading are not reported as edits.
        cmdRefresL_1_Click(cmdRefresL_1, New System.EventArgs)
        cargaTabla_2()
        ElProyecto3D.HayCambios = False
        DaButi()
    End Sub
    ''' <summary>
    ''' Replaces `misPerfiles` and clears the list. Returns False if the zone, its `Archivos` folder
    ''' or its `Perfiles` folder is missing. Each profile pairs a shape file from `Perfiles` with a
    ''' database of the same base name in `Archivos`; for example, `Perfiles\P1.shp` is paired with
    ''' `Archivos\P1.mdb`.
    ''' </summary>
    Private Function cargaLista_1() As Boolean
        ElProyecto3D.misPerfiles = New ArrayList
        Lista_1.Items.Clear()
        If ElProyecto3D.oDirZona = "" Then Return False
        Dim dil = ElProyecto3D.oDirZona & "Archivos"
        If funGene.buscaDir(dil, vbDirectory) = "" Then Return False
        dil = ElProyecto3D.oDirZona & "Perfiles"
        If funGene.buscaDir(dil, vbDirectory) = "" Then Return False
        ' A trailing backslash is added so the folder path can be joined to names without a
        ' separator.
        If dil.Substring(dil.Length - 1, 1) <> "\" Then dil = dil & "\"
        Dim aE = Directory.GetFiles(dil, "*.shp")
        Dim oPerf As clsPerfil
        Dim OArchi As clsArchivo
        With Lista_1
            .CheckOnClick = False
            .SelectionMode = SelectionMode.One
            .CheckOnlyOne = True
            .BeginUpdate()
            For Each oPath In aE
                OArchi = New clsArchivo(oPath, "", "", "")
                oPerf = New clsPerfil
                oPerf.ArchiSHP = OArchi
                oPerf.ArchiMDB = New clsArchivo(ElProyecto3D.oDirZona & "Archivos\" & OArchi.NombreArchivo & ".mdb", "", "", "")
                .Add(New funGene.funDeclara.vTipoDuploObjeto(oPerf, OArchi.NombreArchivoExtension), Color.DarkRed)
                oPerf = Nothing
                OArchi = Nothing
            Next
            .EndUpdate()

        End With
        ' True only when at least one profile shape file was listed.
        Return Lista_1.Items.Count > 0
    End Function
    Private Function cargaLista_2() As Boolean

    End Function

    ''' <summary>
    ''' Rebuilds `miTablaPol` from the shape files in the zone's `Cuerpos` folder. Returns False
    ''' early if the zone, `Archivos` or `Cuerpos` is missing.
    ''' </summary>
    Private Function cargaTabla_2() As Boolean
        miTablaPol.Clear()
        If ElProyecto3D.oDirZona = "" Then Return False
        Dim dil = ElProyecto3D.oDirZona & "Archivos"
        If funGene.buscaDir(dil, vbDirectory) = "" Then Return False
        dil = ElProyecto3D.oDirZona & "Cuerpos"
        If funGene.buscaDir(dil, vbDirectory) = "" Then Return False
        If dil.Substring(dil.Length - 1, 1) <> "\" Then dil = dil & "\"
        Dim aE = Directory.GetFiles(dil, "*.shp")
        Dim aR As System.Data.DataRow
        ' New rows are allowed on the grid only while rows are being added, and are switched off
        ' again afterwards.
        ctlDataGrid_2.AllowNew = True
        For Each oPath In aE
            Dim oArchi = New clsArchivo(oPath, "", "", "")
            Dim noestaria As Boolean = True
            ' The table was cleared at the start, so this path check only drops repeats within the
            ' same scan.
            For Each [oR] As DataRow In miTablaPol.Rows
                If [oR].Item("Path").ToString = oArchi.NombreCompleto Then
                    noestaria = False
                    Exit For
                End If
            Next
            If noestaria Then
                ' The ID is the first underscore-separated piece whose `Val` is not zero, and 0
                ' when no piece qualifies. `Val` reads leading digits, so `Cuerpo_12_B` gives 12,
                ' `A_3x` gives 3 and `A_B` gives 0. `CInt` rounds fractions, so a piece reading
                ' 2.6 gives 3.
                Dim aFich = oArchi.NombreArchivo.Split("_"c)
                Dim iDd As Integer = 0
                Dim uDd As String
                For Each uDd In aFich
                    If Val(uDd) <> 0 Then
                        iDd = CInt(Val(uDd))
                        Exit For
                    End If
                Next

                aR = miTablaPol.NewRow
                aR.Item("Nombre") = oArchi.NombreArchivo
                aR.Item("IDE") = iDd
                aR.Item("Path") = oArchi.NombreCompleto
                miTablaPol.Rows.Add(aR)
                aR = Nothing
            End If
        Next

        ctlDataGrid_2.AllowNew = False
        ' True when the folder yielded at least one body row.
        Return miTablaPol.Rows.Count > 0
    End Function

#End Region



End Class
