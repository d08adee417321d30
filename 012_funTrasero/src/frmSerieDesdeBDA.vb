' Lets the user pick a climate station or a water point from a database table shown in a read-only
' grid, and turns the current row into time series that are handed to the caller through events. A
' combo box chooses one of seven data kinds. Changing it rebuilds an SQL query and binds the
' result through the shared DataView dv. The query can include or leave out per-station data
' counts, and can be limited to a rectangle or to an aquifer, basin or municipality code.
' Position, search, filter, sort and column visibility all work on dv and its CurrencyManager. The
' add button reads the current row by column position, builds and loads a clsSerieDatosTempo and
' raises tomaSerie, or raises tomaPunto with the selected rows when the form was opened for point
' selection.
Option Explicit On

Imports funGene
Imports funGene.funCadenas
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funMisce
Imports braraZo
Imports braraZo.funParaDataGridView

''' <summary>
''' Normally reached through Instance so only one copy lives at a time; callers subscribe to
''' tomaSerie and tomaPunto to receive what the user chose, and call SelPorArea before showing the
''' form if the list must be limited to an area.
''' </summary>
Public Class frmSerieDesdeBDA
    Inherits Form

    '--------------------------------------------------------------------
    '-Declaración de variables locales


    Private dv As DataView = Nothing
    ''' <summary>
    ''' Opening mode from the constructor: Load turns it into the first combo choice, and
    ''' ToolStripButton2_Click treats 11 to 20 as point selection instead of series loading.
    ''' </summary>
    Private nOpcion As Byte
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Only the return button sets this to True, so closing the window any other way makes
    ''' FormClosing report DialogResult.Cancel.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private bTodoOK As Boolean = False
    ''' <summary>
    ''' Connection used by actualizaTabla to fill the grid and by cargaSerie to read series data;
    ''' actualizaTabla closes it after each fill.
    ''' </summary>
    Private miConexion As clsConexBD

    ''' <summary>
    ''' Area limit kind read by both query builders: 0 none, 1 rectangle, 2 aquifer code, 3 basin
    ''' code, 4 municipality code, as mapped in SelPorArea.
    ''' </summary>
    Private nSelPorArea As Byte = 0
    ''' <summary>
    ''' Area code; water-point queries compare it with IPA1.C_ACU or cut it by position into basin
    ''' or province and municipality codes, and apply any area limit only while it is non-empty.
    ''' </summary>
    Private codiArea As String

    ''' <summary>
    ''' Bounding rectangle compared with X_UTM and Y_UTM; climate-station queries use it for every
    ''' area kind, water-point queries only for kind 1.
    ''' </summary>
    Private eseRecArea As clsGeoRectangulo
    '--------------------------------------------------------------------
    '-Declaración de tipo de EVENTOS

    Public Event tomaSerie(ByVal esaSerie As clsSerieDatosTempo)
    ''' <summary>
    ''' Raised instead of loading series when nOpcion is 11 to 20, passing every selected grid row.
    ''' </summary>
    Public Event tomaPunto(ByVal oFilas As DataGridViewSelectedRowCollection)
    Public Event CambioEnTabla(ByVal nFila As Integer)

    '***************************************************
    '-Declaración de constantes privadas
    Private Const sCampos1 As String = "CL_EST_CLIMAT.C_CLIMA AS CODIGO, " &
                                       "CL_EST_CLIMAT.NOMBRE_EST AS NOMBRE, " &
                                       "CL_EST_CLIMAT.X_UTM, " &
                                       "CL_EST_CLIMAT.Y_UTM, " &
                                       "PROV.DESCRI AS PROV, " &
                                       "TM.DESCRI AS MUNI, " &
                                       "CL_EST_CLIMAT.LATITUD "

    ''' <summary>
    ''' Water-point column list keyed by C_HOJA, C_OCT and C_TOMA, with name, coordinates, province,
    ''' municipality and Z.
    ''' </summary>
    Private Const sCampos2 As String = "IPA1.C_HOJA, " &
                                       "IPA1.C_OCT, " &
                                       "IPA1.C_TOMA, " &
                                       "TOMA.NOMBRE AS NOMBRE, " &
                                       "TOMA.X_UTM, " &
                                       "TOMA.Y_UTM, " &
                                       "PROV.DESCRI AS PROV, " &
                                       "TM.DESCRI AS MUNI, " &
                                       "TOMA.Z "

    ''' <summary>
    ''' Climate-station FROM clause; LEFT JOINs keep stations whose municipality or province has no
    ''' match.
    ''' </summary>
    Private Const sCondic1 As String =
                                       "((CL_EST_CLIMAT LEFT JOIN TM ON  " &
                                       "(CL_EST_CLIMAT.C_TM = TM.C_TM) AND (CL_EST_CLIMAT.C_PROV = TM.C_PROV)) " &
                                       "LEFT JOIN PROV ON  " &
                                       "(TM.C_PROV = PROV.C_PROV)) "

    ''' <summary>
    ''' Water-point FROM clause; the INNER JOIN keeps only TOMA rows with an IPA1 row matching on
    ''' all four key columns, and the LEFT JOINs add municipality and province names when present.
    ''' </summary>
    Private Const sCondic2 As String = "(((TOMA INNER JOIN IPA1 ON  " &
                                       "(TOMA.C_TOMA = IPA1.C_TOMA) AND (TOMA.C_OCT = IPA1.C_OCT) " &
                                       "AND (TOMA.C_HOJA = IPA1.C_HOJA) AND (TOMA.TIPO = IPA1.TIPO)) " &
                                       "LEFT JOIN TM ON  " &
                                       "(TOMA.C_TM = TM.C_TM) AND (TOMA.C_PROV = TM.C_PROV)) " &
                                       "LEFT JOIN PROV ON  " &
                                       "(TM.C_PROV = PROV.C_PROV)) "

    'Para ChildInstance
    Private Shared ChildInstance As frmSerieDesdeBDA = Nothing

    ''' <summary>
    ''' The setter stores the object as given, while the constructor keeps the result of clonaClase.
    ''' </summary>
    Public Property Conexion() As clsConexBD
        Get
            Return miConexion
        End Get

        Set(value As clsConexBD)
            miConexion = value
        End Set
    End Property

    ''' <summary>
    ''' With MultiSelect off (set in iniFormu) this collection holds no more than one row.
    ''' </summary>
    Public ReadOnly Property FilasSel() As DataGridViewSelectedRowCollection
        Get
            Return DataGridView1.SelectedRows
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent has to run first so the controls exist before the connection and option
    ''' are stored for Load to use.
    ''' </summary>
    Public Sub New(ByVal _conexionBD As clsConexBD, ByVal laOpcion As Byte)
        MyBase.New()

        Me.InitializeComponent()
        ' Without a connection a new clsConexBD is made; actualizaTabla later opens it through
        ' conexionBDA once it finds its Conexion is Nothing.
        If _conexionBD Is Nothing Then
            miConexion = New clsConexBD
        Else
            miConexion = _conexionBD.clonaClase
        End If
        nOpcion = laOpcion

    End Sub

    ''' <summary>
    ''' Returns the shared form and creates it only when none exists or the last one was disposed;
    ''' when an existing instance is returned, the connection and option passed here are ignored.
    ''' </summary>
    Public Shared Function Instance(ByVal _conexionBD As clsConexBD, ByVal laOpcion As Byte) As frmSerieDesdeBDA

        If (ChildInstance Is Nothing) OrElse (ChildInstance.IsDisposed) Then

            ChildInstance = New frmSerieDesdeBDA(_conexionBD, laOpcion)

        End If

        ' Brings an already open instance forward so a repeated request does not leave it hidden
        ' behind other windows.
        ChildInstance.BringToFront()

        Return ChildInstance

    End Function

    ''' <summary>
    ''' Must be called before the form loads, because Load selects the combo entry and that
    ''' selection runs the first query; later calls only take effect on the next refresh.
    ''' </summary>
    Public Sub SelPorArea(ByVal sTipoSel As String, ByVal C_ACU As String, ByVal rAcuifero As clsGeoRectangulo)

        ' Reset first so a missing or empty rectangle leaves the previous area limit switched off
        ' rather than kept.
        Me.nSelPorArea = 0
        If rAcuifero IsNot Nothing Then

            If rAcuifero.Area > 0 Then

                ' An sTipoSel that matches no case leaves nSelPorArea at 0, yet the code and
                ' rectangle are still stored below, so no area limit is applied.
                Select Case sTipoSel
                    Case ""
                        nSelPorArea = 1
                    Case "Acuífero"
                        nSelPorArea = 2
                    Case "Cuenca"
                        nSelPorArea = 3
                    Case "Municipio"
                        nSelPorArea = 4
                End Select
                Me.codiArea = C_ACU
                Me.eseRecArea = rAcuifero
            End If
        End If
    End Sub

    '***************************************************
    '- Establece el idioma en tiempo de ejecución
    Private Sub Establecer_Idioma()

        Dim appResourceManager As System.Resources.ResourceManager
        appResourceManager = New System.Resources.ResourceManager(GetType(frmSerieDesdeBDA))
        Try
            ' The thread UI culture is set before reading the resource-backed strings below, so
            ' they come out in the library language; any failure is passed to idiomaError.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(IdiomaDeLaLibreria)


            Me.Text = APLI_GENE_ITEM_ABRIR

            '- Inicia los controles

            Me.ToolStripButton1.ToolTipText = APLI_GENE_ITEM_VOLVER
            Me.ToolStripButton2.ToolTipText = APLI_GENE_ITEM_ANADIR
            Me.ToolStripButton3.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP7
            Me.ToolStripButton12.ToolTipText = APLI_GENE_AVISO77

            Me.tsb_Flecha_1.ToolTipText = APLI_GENE_AVISO41
            Me.tsb_Flecha_2.ToolTipText = APLI_GENE_AVISO42
            Me.tsb_Flecha_3.ToolTipText = APLI_GENE_AVISO43
            Me.tsb_Flecha_4.ToolTipText = APLI_GENE_AVISO44
            Me.ToolStripTextBox1.ToolTipText = APLI_GENE_AVISO45
            Me.ToolStripLabel1.Text = APLI_GENE_AVISO46
            Me.ToolStripComboBox1.ToolTipText = APLI_GENE_AVISO47
            Me.ToolStripComboBox2.ToolTipText = APLI_GENE_AVISO48
            Me.ToolStripButton8.ToolTipText = APLI_GENE_AVISO49
            Me.ToolStripTextBox2.ToolTipText = APLI_GENE_AVISO50
            Me.ToolStripButton9.ToolTipText = APLI_GENE_AVISO51

        Catch ex As Exception
            idiomaError(IdiomaDeLaLibreria)
        End Try

    End Sub

    ''' <summary>
    ''' Items are added with ids 1 to 7 in order, so each item's index equals its id minus one,
    ''' which Load relies on when turning nOpcion into SelectedIndex.
    ''' </summary>
    Private Sub iniFormu()
        '- Fija las propiedades del formulario

        Me.ToolStripComboBox1.Items.Clear()
        Me.ToolStripComboBox1.Items.Add(New vTipoDuplo(1, APLI_TRASERO_BDA_LISTA_1))
        Me.ToolStripComboBox1.Items.Add(New vTipoDuplo(2, APLI_TRASERO_BDA_LISTA_2))
        Me.ToolStripComboBox1.Items.Add(New vTipoDuplo(3, APLI_TRASERO_BDA_LISTA_3))
        Me.ToolStripComboBox1.Items.Add(New vTipoDuplo(4, APLI_TRASERO_BDA_LISTA_4))
        Me.ToolStripComboBox1.Items.Add(New vTipoDuplo(5, APLI_TRASERO_BDA_LISTA_5))
        Me.ToolStripComboBox1.Items.Add(New vTipoDuplo(6, APLI_TRASERO_BDA_LISTA_6))
        Me.ToolStripComboBox1.Items.Add(New vTipoDuplo(7, APLI_TRASERO_BDA_LISTA_7))

        ' Full-row single selection keeps SelectedRows(0), CurrentRow and the CurrencyManager
        ' position on the same row, which ToolStripButton3_Click and the search depend on.
        Me.DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.MultiSelect = False

    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the chosen kind: builds the SQL, opens the connection if needed, fills
    ''' a new DataSet, binds a read-only view, then rebuilds the column menu and the field combo
    ''' from the result's columns.
    ''' </summary>
    Private Sub actualizaTabla(ByVal acc As vTipoDuplo)
        Dim cmd As OleDb.OleDbCommand
        Dim ds As DataSet
        Dim ayuda As frmAviso
        Dim miCursor As Cursor = Me.Cursor
        Dim sSQL As String
        Dim sMens As String
        ' A timestamped table name gives each fill its own name inside the new DataSet.
        Dim sTabla As String = "Tabla_" & Format(Now, "yyyyMMdd_HHmmss")

        sSQL = sacaConsulta(acc.nIDE)
        ' Choose is 1-based, so ids 1 to 7 pick the seven wait messages in order, for example id 7
        ' picks APLI_TRASERO_AVISO36.
        sMens = Choose(acc.nIDE, APLI_TRASERO_AVISO21,
                APLI_TRASERO_AVISO22,
                APLI_TRASERO_AVISO23,
                APLI_TRASERO_AVISO24,
                APLI_TRASERO_AVISO25,
                APLI_TRASERO_AVISO26,
                APLI_TRASERO_AVISO36)

        ' An empty query, which both builders return when there is no connection object or the id
        ' is outside 1 to 7, stops here before any notice or database work.
        If sSQL.Trim = "" Then Exit Sub
        If miConexion.Conexion Is Nothing Then
            If Not conexionBDA(miConexion, False) Then Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ayuda = New frmAviso(sMens)
        ayuda.Rotulo = sMens
        ayuda.Show()
        ' DoEvents lets the notice window paint before the blocking Fill call below.
        Application.DoEvents()

        Try

            ' Unbinding first clears the grid so the old view is not shown while the new one is
            ' filled.
            Me.DataGridView1.DataSource = ""

            cmd = New OleDb.OleDbCommand
            With cmd
                .Connection = miConexion.Conexion
                .CommandText = sSQL
                .CommandType = CommandType.Text
            End With
            Dim da As New OleDb.OleDbDataAdapter(cmd)
            ds = New DataSet

            da.Fill(ds, sTabla)

            dv = ds.Tables(sTabla).DefaultView
            ' The view is made read-only so the grid cannot add, edit or delete rows in the loaded
            ' table.
            dv.AllowDelete = False
            dv.AllowEdit = False
            dv.AllowNew = False
            Me.DataGridView1.DataSource = dv

            ' The CurrencyManager for dv tracks the current record; its Position and Count feed
            ' the "n of m" text.
            Dim moCM As CurrencyManager = Me.DataGridView1.BindingContext(dv)
            Call escribeEnTSTB(moCM)

            Me.ToolStripComboBox2.Items.Clear()

            Me.ContextMenuStrip1.Items.Clear()


            Dim col As DataColumn
            Dim c As ToolStripMenuItem

            ' Each result column gets a checkable context-menu item, whose Tag holds the column
            ' ordinal, and an entry in the field combo used for search, filter and sort.
            For Each col In ds.Tables(sTabla).Columns

                c = New ToolStripMenuItem(col.ColumnName)
                c.Checked = Me.DataGridView1.Columns(col.Ordinal).Visible
                c.Tag = col.Ordinal
                Me.ContextMenuStrip1.Items.Add(c)
                AddHandler c.MouseDown, AddressOf cms_campo
                Me.ToolStripComboBox2.Items.Add(col.ColumnName)

            Next
            ' Setting the index fires ToolStripComboBox2_SelectedIndexChanged, which sorts the
            ' view by the first column.
            Me.ToolStripComboBox2.SelectedIndex = 0

        Catch ex As Exception

            ' Any failure while filling or binding is reported in a message box, and the cleanup
            ' after the Try still runs.
            sMens = Err.Source & "   " & Err.Number & "   " & Err.Description
            MsgBox("procedure: frmSerieDesdeBDA.actualizaTabla " & sMens)


        End Try
        ' Runs whether the fill worked or not, so the connection is closed, the notice closed and
        ' the cursor restored every time.
        Me.miConexion.closeConex()
        ayuda.cerrarMe()
        ayuda = Nothing
        Me.Cursor = miCursor

    End Sub

    ''' <summary>
    ''' Toggles the grid column whose ordinal is in the item's Tag and flips the check mark to
    ''' match, so the menu always mirrors which columns are visible.
    ''' </summary>
    Private Sub cms_campo(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim toolSender As New ToolStripMenuItem
        toolSender = CType(sender, ToolStripMenuItem)
        Dim ncolindex As Integer = CType(toolSender.Tag, Integer)
        If toolSender.Checked = True Then
            Me.DataGridView1.Columns(ncolindex).Visible = False
            toolSender.Checked = False
            Exit Sub
        Else
            If toolSender.Checked = False Then
                Me.DataGridView1.Columns(ncolindex).Visible = True
                toolSender.Checked = True
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the one-based position and the count, for example Position 2 with Count 120 gives
    ''' "3", the preposition, then "120".
    ''' </summary>
    Private Sub escribeEnTSTB(ByVal cm As CurrencyManager)
        Me.ToolStripTextBox1.Text = (cm.Position + 1).ToString & " " & APLI_GENE_ITEM_PREPOSI_DE & " " & cm.Count.ToString
    End Sub

    ''' <summary>
    ''' Finds the first row from nDesde on whose chosen column contains the search text anywhere,
    ''' ignoring case, then selects it, scrolls to it and moves the CurrencyManager there.
    ''' </summary>
    Private Sub busquedaRegular(ByVal nDesde As Integer)

        Dim cm As CurrencyManager
        Dim sCampo As String = Me.ToolStripComboBox2.Text
        Dim sCadena As String = quitaParaLike(Me.ToolStripTextBox2.Text)
        Dim bEncon As Boolean = False
        Dim dr As DataGridViewRow

        ' Without a chosen field there is no column to compare, so nothing is searched.
        If sCampo Is Nothing Then Exit Sub

        If sCampo.Trim = "" Then Exit Sub

        For n As Integer = nDesde To Me.DataGridView1.RowCount - 1
            dr = Me.DataGridView1.Rows(n)
            If Not IsDBNull(dr.Cells(sCampo).Value) Then
                ' Both sides go through quitaParaLike and ToUpper, and the pattern is wrapped in
                ' "*", so text typed by the user matches as a case-insensitive substring.
                If quitaParaLike(dr.Cells(sCampo).Value).ToUpper Like ("*" & sCadena & "*").ToUpper Then
                    Me.DataGridView1.ClearSelection()
                    dr.Selected = True
                    Me.DataGridView1.FirstDisplayedScrollingRowIndex = dr.Index
                    '-Para que se marque el registro que se visualiza 
                    '-lo hacemos con el CurrencyManager
                    cm = Me.DataGridView1.BindingContext(dv)
                    ' Moving the CurrencyManager as well as the selection keeps the record counter
                    ' and later cargaSerie calls on the row just found.
                    cm.Position = dr.Index
                    '-Escribimos en la ToolStripTextBox1
                    Call escribeEnTSTB(cm)
                    bEncon = True
                    Exit For
                End If
            End If

        Next

        ' When nothing matches after nDesde the search wraps once to the top; the nested call
        ' starts at 0 so it cannot wrap again.
        If Not bEncon Then
            If nDesde > 0 Then
                '-Buscamos ahora desde el principio
                busquedaRegular(0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the current row by column position, fills a clsSerieDatosTempo with its identity,
    ''' coordinates and kind, then loads the data through devuelveConsultaBDA and leerDatosDesdeBDA.
    ''' The column positions must match the column order of both query builders.
    ''' </summary>
    Private Function cargaSerie(ByVal nTipo As Integer, ByVal sParam As String, ByVal sDescri As String) As clsSerieDatosTempo

        Dim moCM As CurrencyManager = Me.DataGridView1.BindingContext(dv)
        Dim nCol As Integer
        Dim eMP As MiPropiedad
        Dim eseDato As New clsSerieDatosTempo

        Dim sCodigo As String = ""
        Dim nHoja As String
        Dim sSerieBDA As String
        Dim sOctante As String = ""
        Dim sPunto As String = ""
        Dim nX_UTM As Single = 0
        Dim nY_UTM As Single = 0
        Dim nCota As Single = 0
        Dim nLati As Single = 0
        Dim sNombre As String
        ' Precipitation keeps "B" as the alias; temperature kinds replace it below.
        Dim sAlias As String = "B"
        Dim sAliasIPA1 As String = ""
        Dim eTipoSerie As Tipo_Serie_Temporal = Tipo_Serie_Temporal.Ninguna
        Dim eTratamiento As Tratamiento_Temporal = Tratamiento_Temporal.diario

        eMP.Nombre = APLI_TRASERO_AVISO18
        eMP.Tipo = OleDb.OleDbType.Char

        ' Water-point kinds, which the inner tests split into 4, 5, 6 and the rest; climate kinds
        ' 1, 2 and 21 to 23 take the Else branch.
        If InterCerrado(4, nTipo, 7) Then

            ' Columns 0 to 2 are C_HOJA, C_OCT and C_TOMA; joined with hyphens they form both the
            ' code and the property value shown in the name.
            sAliasIPA1 = Me.DataGridView1.Item(0, moCM.Position).Value.ToString
            sOctante = Me.DataGridView1.Item(1, moCM.Position).Value.ToString
            sPunto = Me.DataGridView1.Item(2, moCM.Position).Value.ToString

            eMP.Valor = sAliasIPA1 & "-" & sOctante & "-" & sPunto
            sCodigo = sAliasIPA1 & "-" & sOctante & "-" & sPunto
            sNombre = Me.DataGridView1.Item(3, moCM.Position).Value.ToString & " (" & eMP.Valor.ToString & ")"

            ' Columns 4, 5 and 6 are X_UTM, Y_UTM and Z in both water-point queries.
            nX_UTM = Me.DataGridView1.Item(4, moCM.Position).Value.ToString.ToNumber
            nY_UTM = Me.DataGridView1.Item(5, moCM.Position).Value.ToString.ToNumber
            nCota = Me.DataGridView1.Item(6, moCM.Position).Value.ToString.ToNumber
            ' nCol becomes TipoValor of the series: 2 for flows, piezometry and quality, 1 for
            ' extractions.
            If nTipo = 4 Then
                '- Caudales
                eTipoSerie = Tipo_Serie_Temporal.Caudal
                nCol = 2
            ElseIf nTipo = 5 Then
                '-Piezometrías
                eTipoSerie = Tipo_Serie_Temporal.Piezometría
                nCol = 2
            ElseIf nTipo = 6 Then
                '-EXTRACCIONES
                eTipoSerie = Tipo_Serie_Temporal.Extracciones
                nCol = 1
                ' Extractions are the only kind loaded with annual treatment; every other kind
                ' keeps the daily default.
                eTratamiento = Tratamiento_Temporal.anual
            Else
                '-CALIDADES
                eTipoSerie = Tipo_Serie_Temporal.Calidad
                nCol = 2
                ' For quality the parameter code is appended to the name, so several parameters
                ' from one point produce series with different names.
                sNombre = sNombre & " " & sParam

            End If
        Else
            '- PRECIPITACIONES ó TEMPERATURAS (clima)
            sCodigo = Me.DataGridView1.Item(0, moCM.Position).Value.ToString
            eMP.Valor = sCodigo
            '- En tanto es el código de la estación resulta muy util
            '- que el Alias tenga un valor fijo para todos los registros
            sNombre = Me.DataGridView1.Item(1, moCM.Position).Value.ToString
            ' Climate queries put X_UTM and Y_UTM in columns 2 and 3 and ALTITUD in column 6,
            ' which becomes the elevation.
            nX_UTM = Me.DataGridView1.Item(2, moCM.Position).Value.ToString
            nY_UTM = Me.DataGridView1.Item(3, moCM.Position).Value.ToString
            nCota = Me.DataGridView1.Item(6, moCM.Position).Value.ToString
            ' When pasaUTMaLati returns 0, latitude falls back to the LATITUD column (7), taking
            ' its first two characters; for example "41.5" gives 41, while a one-character value
            ' is converted whole.
            nLati = pasaUTMaLati(nX_UTM, nY_UTM)
            If nLati = 0 Then
                Dim nT As String = Me.DataGridView1.Item(7, moCM.Position).Value.ToString
                If nT.Length >= 2 Then
                    nLati = nT.Substring(0, 2)
                Else
                    nLati = nT.ToNumber
                End If
            End If

            ' fMin and fMax are applied with 80 and 10 so the stored latitude falls inside those
            ' bounds.
            nLati = fMax(10, fMin(nLati, 80))

            If nTipo = 1 Then
                eTipoSerie = Tipo_Serie_Temporal.Precipitación
                nCol = 1
            Else
                '-Temperaturas
                eTipoSerie = Tipo_Serie_Temporal.Temperatura
                nCol = 2
                ' Kinds 21, 22 and 23 pick the TMED, TMIN and TMAX aliases; any other temperature
                ' kind, such as 2, uses TMED.
                Select Case nTipo
                    Case 21
                        sAlias = "TMED"
                    Case 22
                        sAlias = "TMIN"
                    Case 23
                        sAlias = "TMAX"
                    Case Else
                        sAlias = "TMED"
                End Select
                '- = 2 -> Temperaturas
                nTipo = 2
            End If

        End If

        '- Crear el objeto de la clase clsSerieDatosTempo para a partir de aquí crear la serie
        nHoja = sAliasIPA1
        ' nTipo is 2 here for every temperature request, so the alias alone tells
        ' devuelveConsultaBDA which temperature to read; for climate kinds nHoja, sOctante and
        ' sPunto stay empty.
        sSerieBDA = devuelveConsultaBDA(nTipo, sCodigo, nHoja, sOctante, sPunto, sAlias, sParam)

        eseDato = New clsSerieDatosTempo

        ' Type, value column, treatment and interval are set before FormatoFecha and Unidades,
        ' which are derived from the treatment and the type.
        eseDato.TipoSerieTemporal = eTipoSerie
        eseDato.TipoValor = nCol
        eseDato.TratamientoTemporal = eTratamiento
        eseDato.Intervalo = 1
        eseDato.FormatoFecha = formatoFecha(eTratamiento)
        eseDato.Unidades = unidadesDefecto(eTipoSerie)

        eseDato.Nombre = sNombre
        eseDato.X_UTM = nX_UTM
        eseDato.Y_UTM = nY_UTM
        eseDato.Cota = nCota
        eseDato.Latitud = nLati

        eseDato.Hoja = nHoja
        eseDato.Octante = sOctante
        eseDato.Punto = sPunto

        eseDato.Codigo = sCodigo
        eseDato.Observaciones = sDescri

        ' The first property carries the station code or the joined water-point code under the
        ' APLI_TRASERO_AVISO18 name.
        eseDato.Propiedades_Add(eMP)

        ' Quality series get a second property holding the parameter code, so each series loaded
        ' from one point keeps which parameter it holds.
        If nTipo = 7 Then
            '- Claro que se tomó una serie de datos en la D.H de la toma
            '- y si era así siempre hay un parámetro asociado
            'a. Crear una nueva eMP (Propiedad)
            Dim eMP2 As New MiPropiedad
            eMP2.Nombre = APLI_TRASERO_AVISO36
            eMP2.Tipo = OleDb.OleDbType.Char
            eMP2.Valor = sParam
            eseDato.Propiedades_Add(eMP2)
        End If


        ' A failed read does not return Nothing; it marks the series as type Ninguna, and every
        ' caller skips raising tomaSerie for that type.
        If Not leerDatosDesdeBDA(miConexion, sSerieBDA, eseDato, True) Then
            eseDato.TipoSerieTemporal = Tipo_Serie_Temporal.Ninguna
        End If
        cargaSerie = eseDato
    End Function

    ''' <summary>
    ''' Builds a RowFilter on the chosen field from the search text: LIKE with % on both sides for
    ''' string columns, equality for other types; passing False or an empty text clears the filter.
    ''' </summary>
    Private Sub filtroRegular(ByVal bConFiltro As Boolean)

        Dim sFiltro As String = ""
        Dim sCampo As String = Me.ToolStripComboBox2.Text
        Dim sCadena As String = quitaParaLike(Me.ToolStripTextBox2.Text)

        If bConFiltro AndAlso sCadena.Trim.Length > 0 Then

            ' The column's .NET type decides the form of the expression, because LIKE applies only
            ' to strings in a DataView filter.
            If dv.Table.Columns(sCampo).DataType.Name.ToLower = "string" Then
                sFiltro = "[" & sCampo & "] like '%" & sCadena & "%'"
            Else
                ' For non-string columns the text goes in unquoted, so it must read as a value of
                ' that column's type.
                sFiltro = "[" & sCampo & "] = " & sCadena
            End If
        End If

        ' An expression the DataView rejects raises an exception that is swallowed here, so the
        ' form keeps running.
        Try
            dv.RowFilter = sFiltro

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds the list query for ids 1 to 7. When the count button is not checked it hands over to
    ''' sacaConsultaMenor; otherwise it joins the data table, so only stations or points with data
    ''' rows appear, each with a NUMDATOS count.
    ''' </summary>
    Private Function sacaConsulta(ByVal nTabla As Integer) As String

        Dim sSQL As String = ""

        If Not Me.miConexion Is Nothing Then

            ' The Checked state of ToolStripButton3 selects between the counted and the plain
            ' query; its Click handler reruns the query.
            If Not Me.ToolStripButton3.Checked Then
                Return sacaConsultaMenor(nTabla)
            End If

            Select Case nTabla

                ' Climate kinds: 1 uses the precipitation table, while 2 and 3 count temperature
                ' rows.
                Case 1, 2, 3
                    sSQL = "SELECT "
                    sSQL = sSQL & "CL_EST_CLIMAT.C_CLIMA AS CODIGO,"
                    sSQL = sSQL & "CL_EST_CLIMAT.NOMBRE_EST AS NOMBRE,"
                    sSQL = sSQL & "CL_EST_CLIMAT.X_UTM,"
                    sSQL = sSQL & "CL_EST_CLIMAT.Y_UTM,"
                    sSQL = sSQL & "PROV.DESCRI AS PROVINCIA,"
                    sSQL = sSQL & "TM.DESCRI AS MUNICIPIO,"
                    sSQL = sSQL & "CL_EST_CLIMAT.ALTITUD,"
                    sSQL = sSQL & "CL_EST_CLIMAT.LATITUD,"
                    If nTabla = 1 Then
                        sSQL = sSQL & "Count(CL_PRECIP_DIARIA.C_CLIMA) AS NUMDATOS "
                    ElseIf nTabla = 2 Then
                        sSQL = sSQL & "Count(CL_TEMPER_DIARIA.C_CLIMA) AS NUMDATOS "
                    Else
                        sSQL = sSQL & "Count(CL_TEMPER_DIARIA.C_CLIMA) AS NUMDATOS "
                    End If

                    ' Three opening parentheses match the three joins that follow, each join
                    ' closing one level.
                    sSQL = sSQL & "FROM (((CL_EST_CLIMAT "

                    If nTabla = 1 Then
                        sSQL = sSQL & "INNER JOIN CL_PRECIP_DIARIA "
                        sSQL = sSQL & "  ON (CL_EST_CLIMAT.C_CLIMA = CL_PRECIP_DIARIA.C_CLIMA)) "
                    ElseIf nTabla = 2 Then
                        sSQL = sSQL & "INNER JOIN CL_TEMPER_DIARIA "
                        sSQL = sSQL & "  ON (CL_EST_CLIMAT.C_CLIMA = CL_TEMPER_DIARIA.C_CLIMA)) "
                    Else
                        sSQL = sSQL & "INNER JOIN CL_TEMPER_DIARIA "
                        sSQL = sSQL & "  ON (CL_EST_CLIMAT.C_CLIMA = CL_TEMPER_DIARIA.C_CLIMA)) "
                    End If

                    sSQL = sSQL & "LEFT JOIN TM "
                    sSQL = sSQL & "ON  (CL_EST_CLIMAT.C_TM = TM.C_TM) AND (CL_EST_CLIMAT.C_PROV = TM.C_PROV)) "
                    sSQL = sSQL & "LEFT JOIN PROV "
                    sSQL = sSQL & "ON  (TM.C_PROV = PROV.C_PROV))"

                    sSQL = sSQL & "GROUP BY "
                    sSQL = sSQL & "CL_EST_CLIMAT.C_CLIMA,"
                    sSQL = sSQL & "CL_EST_CLIMAT.NOMBRE_EST,"
                    sSQL = sSQL & "CL_EST_CLIMAT.X_UTM,"
                    sSQL = sSQL & "CL_EST_CLIMAT.Y_UTM,"
                    sSQL = sSQL & "PROV.DESCRI,"
                    sSQL = sSQL & "TM.DESCRI,"
                    sSQL = sSQL & "CL_EST_CLIMAT.ALTITUD,"
                    sSQL = sSQL & "CL_EST_CLIMAT.LATITUD,"

                    ' The HAVING test on TIPO_P, TIPO_T or both keeps only stations flagged 'S'
                    ' for the kind; id 3 needs both flags.
                    If nTabla = 1 Then
                        sSQL = sSQL & "CL_EST_CLIMAT.TIPO_P "
                        sSQL = sSQL & "HAVING (((CL_EST_CLIMAT.TIPO_P)='S')) "
                    ElseIf nTabla = 2 Then
                        sSQL = sSQL & "CL_EST_CLIMAT.TIPO_T "
                        sSQL = sSQL & "HAVING (((CL_EST_CLIMAT.TIPO_T)='S')) "
                    Else
                        sSQL = sSQL & "CL_EST_CLIMAT.TIPO_P, "
                        sSQL = sSQL & "CL_EST_CLIMAT.TIPO_T "
                        sSQL = sSQL & "HAVING (((CL_EST_CLIMAT.TIPO_P)='S') "
                        sSQL = sSQL & "   AND  ((CL_EST_CLIMAT.TIPO_T)='S')) "
                    End If


                    ' Any non-zero area kind limits climate stations by the rectangle alone;
                    ' aquifer, basin and municipality codes do not apply to them.
                    If Me.nSelPorArea > 0 AndAlso Not Me.eseRecArea Is Nothing Then
                        If Me.eseRecArea.Area > 0 Then

                            sSQL = sSQL & " AND "
                            ' InvariantCulture writes the coordinates with a dot as the decimal
                            ' separator, whatever the current culture, so the SQL parses the same
                            ' everywhere.
                            sSQL = sSQL & "CL_EST_CLIMAT.X_UTM >= " & Me.eseRecArea.xMin.ToString(Globalization.CultureInfo.InvariantCulture)
                            sSQL = sSQL & " AND "
                            sSQL = sSQL & "CL_EST_CLIMAT.X_UTM <= " & Me.eseRecArea.xMax.ToString(Globalization.CultureInfo.InvariantCulture)
                            sSQL = sSQL & " AND "
                            sSQL = sSQL & "CL_EST_CLIMAT.Y_UTM >= " & Me.eseRecArea.yMin.ToString(Globalization.CultureInfo.InvariantCulture)
                            sSQL = sSQL & " AND "
                            sSQL = sSQL & "CL_EST_CLIMAT.Y_UTM <= " & Me.eseRecArea.yMax.ToString(Globalization.CultureInfo.InvariantCulture)
                            sSQL = sSQL & " "
                        End If
                    End If

                    sSQL = sSQL & "ORDER BY CL_EST_CLIMAT.C_CLIMA;"

                ' Water-point kinds: 4 counts IPA3 rows, 5 IPA2, 6 TOMA_SUMINIS and 7 TOMA_ANAL1,
                ' each joined on the point's key columns.
                Case 4, 5, 6, 7
                    sSQL = "SELECT "
                    sSQL += "IPA1.C_HOJA,"
                    sSQL += "IPA1.C_OCT,"
                    sSQL += "IPA1.C_TOMA,"
                    sSQL += "TOMA.NOMBRE AS NOMBRE,"
                    sSQL += "TOMA.X_UTM,"
                    sSQL += "TOMA.Y_UTM,"
                    sSQL += "TOMA.Z,"
                    sSQL += "IPA_TIPO.DESCRI AS TIPO,"
                    sSQL += "PROV.DESCRI AS PROVINCIA,"
                    sSQL += "TM.DESCRI AS MUNICIPIO,"

                    Select Case nTabla

                        Case 4
                            sSQL += "Count(IPA3.C_HOJA) AS NUMDATOS "
                        Case 5
                            sSQL += "Count(IPA2.C_HOJA) AS NUMDATOS "
                        Case 6
                            sSQL += "Count(TOMA_SUMINIS.C_HOJA) AS NUMDATOS "
                        Case 7
                            sSQL += "Count(TOMA_ANAL1.C_HOJA) AS NUMDATOS "

                    End Select
                    ' Five opening parentheses are closed one per join: IPA1, IPA_TIPO, TM, PROV
                    ' and the data table chosen below.
                    sSQL += "FROM (((((TOMA "
                    sSQL += "INNER JOIN IPA1 "
                    sSQL += "ON  (TOMA.C_TOMA = IPA1.C_TOMA) AND (TOMA.C_OCT = IPA1.C_OCT) "
                    sSQL += "AND (TOMA.C_HOJA = IPA1.C_HOJA) AND (TOMA.TIPO = IPA1.TIPO)) "
                    sSQL += "LEFT JOIN IPA_TIPO "
                    sSQL += "ON  (IPA1.TIPO1 = IPA_TIPO.C)) "
                    sSQL += "LEFT JOIN TM "
                    sSQL += "ON  (TOMA.C_TM = TM.C_TM) AND (TOMA.C_PROV = TM.C_PROV)) "
                    sSQL += "LEFT JOIN PROV "
                    sSQL += "ON  (TM.C_PROV = PROV.C_PROV)) "

                    ' The IPA2 join matches on three key columns, while the other data tables also
                    ' match on TIPO.
                    Select Case nTabla
                        Case 4
                            sSQL += "INNER JOIN IPA3 "
                            sSQL += "ON  (TOMA.C_TOMA = IPA3.C_TOMA) AND (TOMA.C_OCT = IPA3.C_OCT) "
                            sSQL += "AND (TOMA.C_HOJA = IPA3.C_HOJA) AND (TOMA.TIPO = IPA3.TIPO)) "
                        Case 5
                            sSQL += "INNER JOIN IPA2 "
                            sSQL += "ON  (TOMA.C_TOMA = IPA2.C_TOMA) AND (TOMA.C_OCT = IPA2.C_OCT) "
                            sSQL += "AND (TOMA.C_HOJA = IPA2.C_HOJA)) "
                        Case 6
                            sSQL += "INNER JOIN TOMA_SUMINIS "
                            sSQL += "ON  (IPA1.C_TOMA = TOMA_SUMINIS.C_TOMA) AND (IPA1.C_OCT = TOMA_SUMINIS.C_OCT) "
                            sSQL += "AND (IPA1.C_HOJA = TOMA_SUMINIS.C_HOJA) AND (IPA1.TIPO = TOMA_SUMINIS.TIPO)) "
                        Case 7
                            sSQL += "INNER JOIN TOMA_ANAL1 "
                            sSQL += "ON  (IPA1.C_TOMA = TOMA_ANAL1.C_TOMA) AND (IPA1.C_OCT = TOMA_ANAL1.C_OCT) "
                            sSQL += "AND (IPA1.C_HOJA = TOMA_ANAL1.C_HOJA) AND (IPA1.TIPO = TOMA_ANAL1.TIPO)) "
                    End Select

                    ' Aquifer and basin limits add a LEFT JOIN of ACU or CUENCA; the rectangle and
                    ' municipality limits need no extra table.
                    If nSelPorArea > 0 AndAlso Me.codiArea <> "" Then
                        Select Case nSelPorArea
                            Case 4, 1
                            Case 2
                                sSQL += "LEFT JOIN ACU "
                                sSQL += "ON  (IPA1.C_ACU = ACU.C_ACU) "
                            Case 3
                                sSQL += "LEFT JOIN CUENCA "
                                sSQL += "ON  (TOMA.C_CH = CUENCA.C_CH) "
                                sSQL += "AND (TOMA.C_CUEN = CUENCA.C_CUEN) "
                        End Select

                    End If

                    ' Only one WHERE is ever added; kind 1 uses the rectangle but, like the
                    ' others, only runs while codiArea is non-empty.
                    If nSelPorArea > 0 AndAlso Me.codiArea <> "" Then
                        Select Case nSelPorArea
                            Case 1
                                sSQL += "WHERE "
                                sSQL += "TOMA.X_UTM >= " & Me.eseRecArea.xMin.ToString(Globalization.CultureInfo.InvariantCulture)
                                sSQL += " AND "
                                sSQL += "TOMA.X_UTM <= " & Me.eseRecArea.xMax.ToString(Globalization.CultureInfo.InvariantCulture)
                                sSQL += " AND "
                                sSQL += "TOMA.Y_UTM >= " & Me.eseRecArea.yMin.ToString(Globalization.CultureInfo.InvariantCulture)
                                sSQL += " AND "
                                sSQL += "TOMA.Y_UTM <= " & Me.eseRecArea.yMax.ToString(Globalization.CultureInfo.InvariantCulture)
                                sSQL += " "
                            Case 2
                                sSQL += "WHERE "
                                sSQL += "IPA1.C_ACU = '" & Me.codiArea.Replace("'", "''") & "' "
                            Case 3
                                sSQL += "WHERE "
                                ' The basin code is cut by position: with "ABC", C_CH gets "A" and
                                ' C_CUEN gets "BC", so the code needs at least three characters.
                                sSQL += "TOMA.C_CH = '" & Me.codiArea.Substring(0, 1).Replace("'", "''") & "' "
                                sSQL += " AND "
                                sSQL += "TOMA.C_CUEN = '" & Me.codiArea.Substring(1, 2).Replace("'", "''") & "' "
                            Case 4
                                sSQL += "WHERE "
                                ' The municipality code is cut by position: with "12345", C_PROV
                                ' gets "12" and C_TM gets "345", so the code needs at least five
                                ' characters.
                                sSQL += "TOMA.C_PROV = '" & Me.codiArea.Substring(0, 2).Replace("'", "''") & "' "
                                sSQL += " AND "
                                sSQL += "TOMA.C_TM = '" & Me.codiArea.Substring(2, 3).Replace("'", "''") & "' "
                        End Select
                    End If

                    ' Every selected column that is not counted is grouped, so each point gives
                    ' one row with its data count.
                    sSQL += "GROUP BY "
                    sSQL += "IPA1.C_HOJA,"
                    sSQL += "IPA1.C_OCT,"
                    sSQL += "IPA1.C_TOMA,"
                    sSQL += "TOMA.NOMBRE,"
                    sSQL += "TOMA.X_UTM,"
                    sSQL += "TOMA.Y_UTM,"
                    sSQL += "TOMA.Z,"
                    sSQL += "IPA_TIPO.DESCRI,"
                    sSQL += "PROV.DESCRI,"
                    sSQL += "TM.DESCRI"
                    sSQL += " "
                    ' Ordering by the three key columns then the name keeps points of the same
                    ' C_HOJA and C_OCT together.
                    sSQL += "ORDER BY IPA1.C_HOJA,IPA1.C_OCT,IPA1.C_TOMA,TOMA.NOMBRE;"


            End Select
        End If

        sacaConsulta = sSQL

    End Function

    ''' <summary>
    ''' Same lists as sacaConsulta without joining the data tables: climate stations are limited
    ''' only by their type flags, and water points only by their IPA1 match, so there is no NUMDATOS
    ''' column.
    ''' </summary>
    Private Function sacaConsultaMenor(ByVal nTabla As Integer) As String

        Dim sSQL As String = ""

        If Not Me.miConexion Is Nothing Then


            Select Case nTabla

                Case 1, 2, 3
                    sSQL = "SELECT "
                    sSQL = sSQL & "CL_EST_CLIMAT.C_CLIMA AS CODIGO,"
                    sSQL = sSQL & "CL_EST_CLIMAT.NOMBRE_EST AS NOMBRE,"
                    sSQL = sSQL & "CL_EST_CLIMAT.X_UTM,"
                    sSQL = sSQL & "CL_EST_CLIMAT.Y_UTM,"
                    sSQL = sSQL & "PROV.DESCRI AS PROVINCIA,"
                    sSQL = sSQL & "TM.DESCRI AS MUNICIPIO,"
                    sSQL = sSQL & "CL_EST_CLIMAT.ALTITUD,"
                    sSQL = sSQL & "CL_EST_CLIMAT.LATITUD "

                    sSQL = sSQL & "FROM ((CL_EST_CLIMAT "
                    sSQL = sSQL & "LEFT JOIN TM "
                    sSQL = sSQL & "ON  (CL_EST_CLIMAT.C_TM = TM.C_TM) AND (CL_EST_CLIMAT.C_PROV = TM.C_PROV)) "
                    sSQL = sSQL & "LEFT JOIN PROV "
                    sSQL = sSQL & "ON  (TM.C_PROV = PROV.C_PROV)) "
                    ' The type flag condition always follows WHERE, so the area conditions below
                    ' can always start with AND.
                    sSQL = sSQL & "WHERE "

                    If nTabla = 1 Then
                        sSQL = sSQL & "(CL_EST_CLIMAT.TIPO_P = 'S') "
                    ElseIf nTabla = 2 Then
                        sSQL = sSQL & "(CL_EST_CLIMAT.TIPO_T = 'S') "
                    Else
                        ' Id 3 needs a station flagged 'S' for both precipitation and temperature.
                        sSQL = sSQL & "(CL_EST_CLIMAT.TIPO_P)='S' "
                        sSQL = sSQL & " AND "
                        sSQL = sSQL & "(CL_EST_CLIMAT.TIPO_T)='S' "
                    End If

                    ' Climate stations are limited by the rectangle only, as in sacaConsulta.
                    If Me.nSelPorArea > 0 AndAlso Not Me.eseRecArea Is Nothing Then
                        If Me.eseRecArea.Area > 0 Then

                            sSQL = sSQL & " AND "
                            sSQL = sSQL & "CL_EST_CLIMAT.X_UTM >= " & Me.eseRecArea.xMin.ToString(Globalization.CultureInfo.InvariantCulture)
                            sSQL = sSQL & " AND "
                            sSQL = sSQL & "CL_EST_CLIMAT.X_UTM <= " & Me.eseRecArea.xMax.ToString(Globalization.CultureInfo.InvariantCulture)
                            sSQL = sSQL & " AND "
                            sSQL = sSQL & "CL_EST_CLIMAT.Y_UTM >= " & Me.eseRecArea.yMin.ToString(Globalization.CultureInfo.InvariantCulture)
                            sSQL = sSQL & " AND "
                            sSQL = sSQL & "CL_EST_CLIMAT.Y_UTM <= " & Me.eseRecArea.yMax.ToString(Globalization.CultureInfo.InvariantCulture)
                            sSQL = sSQL & " "
                        End If
                    End If

                    sSQL = sSQL & "ORDER BY CL_EST_CLIMAT.C_CLIMA;"

                Case 4, 5, 6, 7
                    ' DISTINCT removes the duplicates the INNER JOIN with a data table would give,
                    ' one per data row, since this query has no GROUP BY.
                    sSQL = "SELECT DISTINCT "
                    sSQL += "IPA1.C_HOJA,"
                    sSQL += "IPA1.C_OCT,"
                    sSQL += "IPA1.C_TOMA,"
                    sSQL += "TOMA.NOMBRE AS NOMBRE,"
                    sSQL += "TOMA.X_UTM,"
                    sSQL += "TOMA.Y_UTM,"
                    sSQL += "TOMA.Z,"
                    sSQL += "IPA_TIPO.DESCRI AS TIPO,"
                    sSQL += "PROV.DESCRI AS PROVINCIA,"
                    sSQL += "TM.DESCRI AS MUNICIPIO "
                    sSQL += "FROM (((((TOMA "
                    sSQL += "INNER JOIN IPA1 "
                    sSQL += "ON  (TOMA.C_TOMA = IPA1.C_TOMA) AND (TOMA.C_OCT = IPA1.C_OCT) "
                    sSQL += "AND (TOMA.C_HOJA = IPA1.C_HOJA) AND (TOMA.TIPO = IPA1.TIPO)) "
                    sSQL += "LEFT JOIN IPA_TIPO "
                    sSQL += "ON  (IPA1.TIPO1 = IPA_TIPO.C)) "
                    sSQL += "LEFT JOIN TM "
                    sSQL += "ON  (TOMA.C_TM = TM.C_TM) AND (TOMA.C_PROV = TM.C_PROV)) "
                    sSQL += "LEFT JOIN PROV "
                    sSQL += "ON  (TM.C_PROV = PROV.C_PROV)) "

                    Select Case nTabla
                        Case 4
                            sSQL += "INNER JOIN IPA3 "
                            sSQL += "ON  (TOMA.C_TOMA = IPA3.C_TOMA) AND (TOMA.C_OCT = IPA3.C_OCT) "
                            sSQL += "AND (TOMA.C_HOJA = IPA3.C_HOJA) AND (TOMA.TIPO = IPA3.TIPO)) "
                        Case 5
                            sSQL += "INNER JOIN IPA2 "
                            sSQL += "ON  (TOMA.C_TOMA = IPA2.C_TOMA) AND (TOMA.C_OCT = IPA2.C_OCT) "
                            sSQL += "AND (TOMA.C_HOJA = IPA2.C_HOJA)) "
                        Case 6
                            sSQL += "INNER JOIN TOMA_SUMINIS "
                            sSQL += "ON  (IPA1.C_TOMA = TOMA_SUMINIS.C_TOMA) AND (IPA1.C_OCT = TOMA_SUMINIS.C_OCT) "
                            sSQL += "AND (IPA1.C_HOJA = TOMA_SUMINIS.C_HOJA) AND (IPA1.TIPO = TOMA_SUMINIS.TIPO)) "
                        Case 7
                            sSQL += "INNER JOIN TOMA_ANAL1 "
                            sSQL += "ON  (IPA1.C_TOMA = TOMA_ANAL1.C_TOMA) AND (IPA1.C_OCT = TOMA_ANAL1.C_OCT) "
                            sSQL += "AND (IPA1.C_HOJA = TOMA_ANAL1.C_HOJA) AND (IPA1.TIPO = TOMA_ANAL1.TIPO)) "
                    End Select

                    ' Area joins and WHERE conditions follow the same rules as in sacaConsulta,
                    ' including the minimum code lengths for basin and municipality.
                    If nSelPorArea > 0 AndAlso Me.codiArea <> "" Then
                        Select Case nSelPorArea
                            Case 4, 1
                            Case 2
                                sSQL += "LEFT JOIN ACU "
                                sSQL += "ON  (IPA1.C_ACU = ACU.C_ACU) "
                            Case 3
                                sSQL += "LEFT JOIN CUENCA "
                                sSQL += "ON  (TOMA.C_CH = CUENCA.C_CH) "
                                sSQL += "AND (TOMA.C_CUEN = CUENCA.C_CUEN) "
                        End Select

                    End If

                    If nSelPorArea > 0 AndAlso Me.codiArea <> "" Then
                        Select Case nSelPorArea
                            Case 1
                                sSQL += "WHERE "
                                sSQL += "TOMA.X_UTM >= " & Me.eseRecArea.xMin.ToString(Globalization.CultureInfo.InvariantCulture)
                                sSQL += " AND "
                                sSQL += "TOMA.X_UTM <= " & Me.eseRecArea.xMax.ToString(Globalization.CultureInfo.InvariantCulture)
                                sSQL += " AND "
                                sSQL += "TOMA.Y_UTM >= " & Me.eseRecArea.yMin.ToString(Globalization.CultureInfo.InvariantCulture)
                                sSQL += " AND "
                                sSQL += "TOMA.Y_UTM <= " & Me.eseRecArea.yMax.ToString(Globalization.CultureInfo.InvariantCulture)
                                sSQL += " "
                            Case 2
                                sSQL += "WHERE "
                                sSQL += "IPA1.C_ACU = '" & Me.codiArea.Replace("'", "''") & "' "
                            Case 3
                                sSQL += "WHERE "
                                sSQL += "TOMA.C_CH = '" & Me.codiArea.Substring(0, 1).Replace("'", "''") & "' "
                                sSQL += " AND "
                                sSQL += "TOMA.C_CUEN = '" & Me.codiArea.Substring(1, 2).Replace("'", "''") & "' "
                            Case 4
                                sSQL += "WHERE "
                                sSQL += "TOMA.C_PROV = '" & Me.codiArea.Substring(0, 2).Replace("'", "''") & "' "
                                sSQL += " AND "
                                sSQL += "TOMA.C_TM = '" & Me.codiArea.Substring(2, 3).Replace("'", "''") & "' "
                        End Select
                    End If

                    sSQL += "ORDER BY IPA1.C_HOJA,IPA1.C_OCT,IPA1.C_TOMA,TOMA.NOMBRE;"
            End Select
        End If

        sacaConsultaMenor = sSQL

    End Function

    ''' <summary>
    ''' Double-clicking a cell does the same as the add button.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object,
                                              ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        Call ToolStripButton2_Click(sender, e)

    End Sub

    Private Sub DataGridView1_CellPainting(ByVal sender As Object,
                                           ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting

        If e.Value Is Nothing Then Exit Sub

        '- Algo se debe pintar
        If e.RowIndex = -1 Then
            ' Only header cells (row index -1) are painted through pintaCabecera.
            e = pintaCabecera(e, Font)
        End If

    End Sub

    ''' <summary>
    ''' Keeps the "n of m" counter in step when the user moves through the grid with mouse or
    ''' keyboard.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object,
                                                 ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        '-Es necesario utilizar un CurrencyManager para 
        '-controlar la posición del registro actual
        Dim moCM As CurrencyManager = Me.DataGridView1.BindingContext(dv)
        Call escribeEnTSTB(moCM)

    End Sub

    Private Sub DataGridView1_MouseClick(ByVal sender As Object,
                                         ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick

        ' The right button opens the column-visibility menu built in actualizaTabla at the point
        ' clicked.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.Show(Me.DataGridView1, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Unless the return button set bCerrarForm, the result is Cancel so a caller using ShowDialog
    ''' sees no choice was made.
    ''' </summary>
    Private Sub frmSerieDesdeBDA_FormClosing(ByVal sender As Object,
                                              ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Not bCerrarForm Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Sizes and centres the form, loads the texts and the kind list, enables buttons by connection
    ''' state, then selects the combo entry, which runs the first query.
    ''' </summary>
    Private Sub frmSerieDesdeBDA_Load(ByVal sender As Object,
                                      ByVal e As System.EventArgs) Handles Me.Load

        Me.Height = 400
        Me.Width = 1000
        ' BoundsSpecified.Location makes SetBounds use only the position, so the zero width and
        ' height are ignored.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2,
                 (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        Call Establecer_Idioma()
        Call iniFormu()

        ' Adding and refreshing need an open connection; ToolStripButton12 can enable them later
        ' after reconnecting.
        Me.ToolStripButton2.Enabled = Not miConexion Is Nothing AndAlso miConexion.HayConexion
        Me.ToolStripButton3.Enabled = Me.ToolStripButton2.Enabled

        '- Fuerza a que haga Change en un selecciona en el ComboBox
        bMeMeto = True
        '- nOpcion = 0, si entra por la opción avanzada
        '- nOpcion = (1 - 7), si entra por una opción especifica
        '- pero si es nOpcion = (11 - 17), es como el valor 0, pero en el submenu de tomas puntuales
        If nOpcion = 0 Then
            Me.ToolStripComboBox1.SelectedIndex = 0
            Me.ToolStripComboBox1.Enabled = True
        Else
            ' The units digit chooses the kind, for example nOpcion 13 gives 3, so index 2 (id 3)
            ' is selected and the combo is locked; the value also passes through fMax and fMin
            ' with 1 and the item count.
            Dim nVal As Integer = nOpcion Mod 10

            nVal = fMax(1, fMin(nVal, Me.ToolStripComboBox1.Items.Count))
            Me.ToolStripComboBox1.SelectedIndex = nVal - 1
            Me.ToolStripComboBox1.Enabled = False
        End If

    End Sub

#Region "Botones  ----------------------------"

    ''' <summary>
    ''' Switching the area limit off and setting bCerrarForm makes this the only close that does not
    ''' force Cancel.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object,
                                       ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        '- Cancelar la selección por área
        nSelPorArea = 0
        bCerrarForm = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Loads one or more series for the current row according to the chosen kind and raises
    ''' tomaSerie for each that loaded, or raises tomaPunto in point-selection mode; the wait notice
    ''' is closed in Finally only if it was shown.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object,
                                       ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        Dim sComb As Object = Me.ToolStripComboBox1.SelectedItem
        Dim acc As vTipoDuplo = If(sComb Is Nothing, Nothing, CType(sComb, vTipoDuplo))
        Dim esaSerie As clsSerieDatosTempo
        Dim miCursor As Cursor = Me.Cursor
        Dim sMens As String = APLI_TRASERO_AVISO1
        Dim ayuda As frmAviso = Nothing

        Dim sParam As String = ""
        Dim sDescri As String
        Dim bMostrada As Boolean = False

        '- Mostrará una AVISO ya que el proceso será largo
        '- (al tomar los datos de la BDA) nadie dice los 
        '- inconvenientes de conexión a la BDA
        '- Y no se podría permitir, por norma, que otro formulario 
        '- se encargara de conectarse con la BBDD.
        '- Pero en el caso de los parámetros en la D.H. para Tomas Individualizadas
        '- es necesario crear otro Formulario para acceder al cuadro de diálogo
        '- y seleccionar ahí los diferente parámetros tomados en la D.H.
        If InterCerrado(11, nOpcion, 20) Then
            '- Si es 11-20 es una toma puntual y se devuelven todas las filas 
            '- seleccionadas en DataGridView1
            RaiseEvent tomaPunto(Me.DataGridView1.SelectedRows)
            Exit Sub
        Else
            ' Kind 7 delays the notice until after the parameter dialog, so it does not sit over
            ' that dialog while the user chooses.
            If Not acc.nIDE = 7 Then
                '- Ayuda para los parámetros en las Tomas
                '- que son más lentas
                '- Salvo para los parámetros
                Me.Cursor = Cursors.WaitCursor
                ayuda = New frmAviso(sMens)
                ayuda.Rotulo = sMens
                ayuda.Show(Me)
                Application.DoEvents()
                bMostrada = True
            End If

        End If

        '- Si el comboBox sirve a una de las opciones específicas
        '- el Tag es mayor que cero y no se debe cambiar su estado
        Try
        ' Id 2 asks which temperatures to load, id 3 loads precipitation and mean temperature, id
        ' 7 loads one series per chosen parameter, and every other id loads a single series of its
        ' own kind.
        Select Case acc.nIDE
            Case 2
                '- Para obtener Temperaturas se debe volver loco, 
                Dim nOpc2 As Integer

                Dim fTemp As New frmSeriesTempBDA

                If fTemp.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Me.Cursor = Cursors.WaitCursor
                    ' Tipos packs the choices as digits: hundreds for mean, tens for minimum and
                    ' units for maximum.
                    nOpc2 = fTemp.Tipos

                    ' For example 110 loads mean (leaving 10), then minimum (leaving 0), and skips
                    ' maximum; each found digit is subtracted before the next test.
                    If nOpc2 >= 100 Then
                        esaSerie = cargaSerie(21, "", "Temperaturas medias")
                        Me.Refresh()
                        If Not esaSerie Is Nothing Then
                            If esaSerie.TipoSerieTemporal <> Tipo_Serie_Temporal.Ninguna Then
                                RaiseEvent tomaSerie(esaSerie)
                            End If
                        End If
                        esaSerie = Nothing
                        nOpc2 = nOpc2 - 100
                    End If
                    If nOpc2 >= 10 Then
                        esaSerie = cargaSerie(22, "", "Temperaturas mínimas")
                        Me.Refresh()
                        If Not esaSerie Is Nothing Then
                            If esaSerie.TipoSerieTemporal <> Tipo_Serie_Temporal.Ninguna Then
                                RaiseEvent tomaSerie(esaSerie)
                            End If
                        End If
                        esaSerie = Nothing
                        nOpc2 = nOpc2 - 10
                    End If
                    If nOpc2 >= 1 Then
                        esaSerie = cargaSerie(23, "", "Temperaturas máximas")
                        Me.Refresh()
                        If Not esaSerie Is Nothing Then
                            If esaSerie.TipoSerieTemporal <> Tipo_Serie_Temporal.Ninguna Then
                                RaiseEvent tomaSerie(esaSerie)
                            End If
                        End If
                        esaSerie = Nothing

                    End If

                End If

                fTemp.Close()
                fTemp.Dispose()

            ' Both series come from the same current row; cargaSerie(2) reads mean temperature
            ' because kind 2 falls to the TMED alias.
            Case 3
                '- nOpc2 = 1 -> Precipitaciones
                esaSerie = cargaSerie(1, "", "")
                If Not esaSerie Is Nothing Then
                    If esaSerie.TipoSerieTemporal <> Tipo_Serie_Temporal.Ninguna Then
                        RaiseEvent tomaSerie(esaSerie)
                    End If
                End If
                esaSerie = Nothing
                '- nOpc2 = 2 -> Temperaturas
                esaSerie = cargaSerie(2, "", "")
                If Not esaSerie Is Nothing Then
                    If esaSerie.TipoSerieTemporal <> Tipo_Serie_Temporal.Ninguna Then
                        RaiseEvent tomaSerie(esaSerie)
                    End If
                End If
                esaSerie = Nothing

            Case 7

                ' Para los parámetros en la Toma de muestras
                ' Se requiere un diálogo de selección de 
                ' parámetros de calidad dado que la toma de 
                ' muestras tienen varios parámetros asociados
                ' Mostrará un listado de tales parámetros y 
                ' permitirá varios seleccionados para ser cargador
                If Me.DataGridView1.CurrentCell Is Nothing OrElse Me.DataGridView1.CurrentCell.RowIndex < 0 Then Exit Select

                ' The parameter dialog gets the connection and the current row so it can list that
                ' point's parameters.
                Dim nParams As New frmListaParametros(miConexion, 0, Me.DataGridView1.CurrentRow)

                If nParams.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor
                    ayuda = New frmAviso(sMens)
                    ayuda.Rotulo = sMens
                    ayuda.Show(Me)
                    Application.DoEvents()
                    bMostrada = True
                    ' losParametrosSelec and losParametrosSelecDescri are read with the same
                    ' index, so each series gets the matching parameter code and description.
                    For i As Integer = 0 To nParams.losParametrosSelec.Count - 1
                        sParam = nParams.losParametrosSelec(i)
                        sDescri = nParams.losParametrosSelecDescri(i)
                        esaSerie = cargaSerie(acc.nIDE, sParam, sDescri)
                        If Not esaSerie Is Nothing Then
                            If esaSerie.TipoSerieTemporal <> Tipo_Serie_Temporal.Ninguna Then
                                RaiseEvent tomaSerie(esaSerie)
                            End If
                        End If
                        esaSerie = Nothing
                    Next

                End If
                nParams.Close()
                nParams.Dispose()

            ' Ids 1, 4, 5 and 6 come here, as cargaSerie decides the kind from the id.
            Case Else
                '- Para 4, 5, 6
                esaSerie = cargaSerie(acc.nIDE, "", "")
                If Not esaSerie Is Nothing Then
                    If esaSerie.TipoSerieTemporal <> Tipo_Serie_Temporal.Ninguna Then
                        RaiseEvent tomaSerie(esaSerie)
                    End If
                End If
                esaSerie = Nothing

        End Select

        Finally
        ' Guarded by bMostrada because the notice may not exist, for example for kind 7 when the
        ' parameter dialog was cancelled.
        If bMostrada Then
            ayuda.cerrarMe()
            ayuda = Nothing
            Me.Cursor = miCursor
        End If
        End Try
    End Sub

    ''' <summary>
    ''' Reruns the current query, usually after the count button changed state, and puts back the
    ''' filter, sort field, selected row and scroll position the user had.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click

        If Me.DataGridView1.Rows.Count <= 0 Then Exit Sub

        Dim sComb As Object = Me.ToolStripComboBox1.SelectedItem
        Dim acc As vTipoDuplo = If(sComb Is Nothing, Nothing, CType(sComb, vTipoDuplo))
        Dim i As Integer = Me.ToolStripComboBox2.SelectedIndex
        Dim nFila As Integer = Me.DataGridView1.SelectedRows(0).Index
        Dim nFilaLoc As Integer = Me.DataGridView1.FirstDisplayedScrollingRowIndex
        ' The filter text is saved first because actualizaTabla binds a new view without it.
        Dim sF As String = dv.RowFilter
        Dim drLoc As DataGridViewRow
        Dim moCM As CurrencyManager

        If acc.nIDE > 0 Then

            Call actualizaTabla(acc)
            If sF <> "" Then
                dv.RowFilter = sF
            End If
            ' Restoring the field index fires the sort handler again, so the previous sort column
            ' comes back.
            Me.ToolStripComboBox2.SelectedIndex = i

            ' The saved row and scroll indexes pass through fMin with the new last row index,
            ' because the new result may hold fewer rows.
            nFila = fMin(Me.DataGridView1.Rows.Count - 1, nFila)

            drLoc = Me.DataGridView1.Rows(nFila)

            Me.DataGridView1.ClearSelection()
            drLoc.Selected = True

            nFilaLoc = fMin(Me.DataGridView1.Rows.Count - 1, nFilaLoc)
            Me.DataGridView1.FirstDisplayedScrollingRowIndex = nFilaLoc
            '-Para que se marque el registro que se visualiza 
            '-lo hacemos con el CurrencyManager
            moCM = Me.DataGridView1.BindingContext(dv)
            ' The CurrencyManager is moved as well so the counter and cargaSerie use the restored
            ' row.
            moCM.Position = drLoc.Index

            '-Escribimos en la ToolStripTextBox1
            Call escribeEnTSTB(moCM)
        End If


    End Sub

    Private Sub ToolStripButton8_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        ' The search starts one row after the current one, so pressing again moves to the next
        ' match and wraps to the top after the last.
        If Me.DataGridView1.Rows.Count > 0 Then Call busquedaRegular(Me.DataGridView1.CurrentRow.Index + 1)
    End Sub

    Private Sub ToolStripButton9_Click(sender As Object, e As EventArgs) Handles ToolStripButton9.Click
        Static sCadena As String = ""
        ' When the grid shows every table row no filter is active, so the click applies one;
        ' otherwise it clears the filter, making the button a toggle.
        Dim bTodos As Boolean = dv.Table.Rows.Count = Me.DataGridView1.Rows.Count
        Call filtroRegular(bTodos)
    End Sub

    ''' <summary>
    ''' Retries the connection through conexionBDA and sets the add and refresh buttons from the
    ''' outcome.
    ''' </summary>
    Private Sub ToolStripButton12_Click(sender As Object, e As EventArgs) Handles ToolStripButton12.Click
        '- Vuelve a tratar de reconectar con la BBDD
        conexionBDA(miConexion, True)
        Me.ToolStripButton2.Enabled = Me.miConexion.HayConexion
        Me.ToolStripButton3.Enabled = Me.ToolStripButton2.Enabled
    End Sub


#End Region


    Private Sub ToolStripComboBox1_Click(sender As Object, e As EventArgs) Handles ToolStripComboBox1.Click
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object,
                                                        e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged

        Dim sComb As Object = Me.ToolStripComboBox1.SelectedItem
        Dim acc As vTipoDuplo = If(sComb Is Nothing, Nothing, CType(sComb, vTipoDuplo))
        ' Every change of kind reloads the grid; Load's selection of an entry comes through here
        ' as well.
        If acc.nIDE > 0 Then actualizaTabla(acc)

    End Sub

    Private Sub ToolStripComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged
        ' The chosen column name becomes the view's sort, ascending by default.
        Me.dv.Sort = Me.ToolStripComboBox2.Text
    End Sub

    ''' <summary>
    ''' Each keystroke searches again from the top, so the first match follows the text as it is
    ''' typed.
    ''' </summary>
    Private Sub ToolStripTextBox2_TextChanged(sender As Object, e As EventArgs) Handles ToolStripTextBox2.TextChanged
        busquedaRegular(0)
    End Sub


    ''' <summary>
    ''' One handler for the four navigation buttons; the index taken from the button name picks
    ''' first, previous, next or last.
    ''' </summary>
    Private Sub tsb_Flecha_Click(sender As Object,
                                 e As EventArgs) Handles tsb_Flecha_1.Click,
                                                         tsb_Flecha_2.Click,
                                                         tsb_Flecha_3.Click,
                                                         tsb_Flecha_4.Click

        If dv Is Nothing Then Exit Sub

        Dim oTSB As ToolStripButton = CType(sender, ToolStripButton)
        Dim nIndex As Integer = getIndex(oTSB.Name)
        Dim nPosi As Integer
        Dim drLoc As DataGridViewRow
        Dim moCM As CurrencyManager

        '-Es necesario utilizar un CurrencyManager para 
        '-controlar la posición del registro actual
        moCM = Me.DataGridView1.BindingContext(dv)
        ' Work starts from the CurrencyManager's position, so the grid and the counter move
        ' together.
        nPosi = moCM.Position

        Select Case nIndex
            Case 1
                '-Registro PRIMERO
                nPosi = 0
            Case 2
                '-Registro ANTERIOR
                nPosi = fMax(0, nPosi - 1)
            Case 3
                '-Registro SIGUIENTE
                nPosi = fMin(nPosi + 1, moCM.Count - 1)
            Case 4
                '-Registro ÚLTIMO
                nPosi = moCM.Count - 1
        End Select

        ' Setting Position moves the grid's current row, and the counter is then rewritten to
        ' match.
        moCM.Position = nPosi
        Call escribeEnTSTB(moCM)

    End Sub

End Class
