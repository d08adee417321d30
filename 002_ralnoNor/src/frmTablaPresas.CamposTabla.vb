' Shows one dam record at a time, builds the SQL that loads the dams table into the grid, and
' creates new dam rows from points clicked on the map. The actualizaTabla overloads first set the
' filter strings sWhere, sMarco and sCombo, then call the string overload. That overload runs the
' query read-only through SacaTabla, or through an OleDb adapter when the rows will be edited
' later. cambiaLinea sets numLin, refills the text boxes and the title, moves the map view to the
' record and raises CambioEnTabla. The shared arrays aTablas, aOrden and aItem, indexed by nTabla,
' must be sized by iniciaCadenas before any query is built.
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing

Imports funGene
Imports funGene.funADO
Imports funGene.basArrays
Imports funGene.basColeccion
Imports funGene.funMates
Imports funGene.funDeclara

Imports brimeTec
Imports funGDI
Imports funGDI.basGDI
Imports funGDI.basGrafico
Imports funHidro.funHidro

Partial Public Class frmTablaPresas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that handlers in this class can catch events from the photo form
    ''' through Handles clauses.
    ''' </summary>
    Private WithEvents fFotos As frmFotos
#Region "Titulo, campos, tabla y cargar Tabla"

    ''' <summary>
    ''' Clears all thirty boxes and both option pairs first, so a missing or empty table leaves a
    ''' blank form. It then fills the boxes from row numLin and works out the degree coordinates and
    ''' two ratios that choose the option buttons.
    ''' </summary>
    Private Sub actualizaCampos()
        Dim Grados As Integer
        Dim bVal As Boolean
        Dim Minutos As Integer, Segundos As Single
        Dim X As Double, Y As Double
        Dim sNS As String = ""
        Dim fcr As Single
        Dim ancoEm As Single

        txtDatos_0.Text = ""
        txtDatos_1.Text = ""
        txtDatos_2.Text = ""
        txtDatos_3.Text = ""
        txtDatos_4.Text = ""
        txtDatos_5.Text = ""
        txtDatos_6.Text = ""
        txtDatos_7.Text = ""
        txtDatos_8.Text = ""
        txtDatos_9.Text = ""
        txtDatos_10.Text = ""
        txtDatos_11.Text = ""
        txtDatos_12.Text = ""
        txtDatos_13.Text = ""
        txtDatos_14.Text = ""
        txtDatos_15.Text = ""
        txtDatos_16.Text = ""
        txtDatos_17.Text = ""
        txtDatos_18.Text = ""
        txtDatos_19.Text = ""
        txtDatos_20.Text = ""
        txtDatos_21.Text = ""
        txtDatos_22.Text = ""
        txtDatos_23.Text = ""
        txtDatos_24.Text = ""
        txtDatos_25.Text = ""
        txtDatos_26.Text = ""
        txtDatos_27.Text = ""
        txtDatos_28.Text = ""
        txtDatos_29.Text = ""

        ' Default state: with optDatos_0 just set False, both optDatos_1 and optDatos_3 end up
        ' checked.
        optDatos_0.Checked = False
        optDatos_1.Checked = Not optDatos_0.Checked
        optDatos_2.Checked = False
        optDatos_3.Checked = Not optDatos_0.Checked
        TextBox1.Text = ""
        TextBox2.Text = ""

        If wTablaPresas IsNot Nothing Then
            If wTablaPresas.Rows.Count > 0 Then

                ' Each box takes one column of row numLin. The last argument is a numeric format
                ' pattern, and it is left empty for fields shown as stored.
                txtDatos_0.Text = chequeaValorNulo2String(wTablaPresas, numLin, "ITEM", "")
                txtDatos_1.Text = chequeaValorNulo2String(wTablaPresas, numLin, "CUENCA", "")
                txtDatos_2.Text = chequeaValorNulo2String(wTablaPresas, numLin, "TRAMO", "")
                txtDatos_3.Text = chequeaValorNulo2String(wTablaPresas, numLin, "PUNTO", "")
                txtDatos_4.Text = chequeaValorNulo2String(wTablaPresas, numLin, "REFEREN", "")
                txtDatos_5.Text = chequeaValorNulo2String(wTablaPresas, numLin, "X_PUNTO", "")
                txtDatos_6.Text = chequeaValorNulo2String(wTablaPresas, numLin, "Y_PUNTO", "")
                txtDatos_7.Text = chequeaValorNulo2String(wTablaPresas, numLin, "X_DCHA", "")
                txtDatos_8.Text = chequeaValorNulo2String(wTablaPresas, numLin, "Y_DCHA", "")
                txtDatos_9.Text = chequeaValorNulo2String(wTablaPresas, numLin, "X_IZDA", "")
                txtDatos_10.Text = chequeaValorNulo2String(wTablaPresas, numLin, "Y_IZDA", "")
                txtDatos_11.Text = chequeaValorNulo2String(wTablaPresas, numLin, "ANCHO", "")
                txtDatos_12.Text = chequeaValorNulo2String(wTablaPresas, numLin, "ALTO", "")
                ' A pattern like "#,###,###,##0.00" adds thousands separators and two decimals.
                txtDatos_13.Text = chequeaValorNulo2String(wTablaPresas, numLin, "SUP_EMBAL", "#,###,###,##0.00")
                txtDatos_14.Text = chequeaValorNulo2String(wTablaPresas, numLin, "VOL_EMBAL", "#,###,###,##0")
                txtDatos_15.Text = chequeaValorNulo2String(wTablaPresas, numLin, "VERTIENTE", "#,###,###,##0.00")
                txtDatos_16.Text = chequeaValorNulo2String(wTablaPresas, numLin, "APORTACION", "#,###,###,##0")
                txtDatos_17.Text = chequeaValorNulo2String(wTablaPresas, numLin, "V_REGULADO", "#,###,###,##0")
                txtDatos_18.Text = chequeaValorNulo2String(wTablaPresas, numLin, "V_REBOSADO", "#,###,###,##0")
                txtDatos_19.Text = chequeaValorNulo2String(wTablaPresas, numLin, "REGULACION", "")
                txtDatos_20.Text = chequeaValorNulo2String(wTablaPresas, numLin, "DIAS_AGUA", "")
                txtDatos_21.Text = chequeaValorNulo2String(wTablaPresas, numLin, "PRECIPITAC", "#,###,###,##0.00")
                txtDatos_22.Text = chequeaValorNulo2String(wTablaPresas, numLin, "C_ESCORREN", "##0.00")
                txtDatos_23.Text = chequeaValorNulo2String(wTablaPresas, numLin, "NO_PERME", "")
                txtDatos_24.Text = chequeaValorNulo2String(wTablaPresas, numLin, "UTILIZA", "")
                txtDatos_25.Text = chequeaValorNulo2String(wTablaPresas, numLin, "ALT_MEDIA", "##0.00")

                ' Converts X_PUNTO/Y_PUNTO from UTM zone 30 north into X and Y. Val of an empty
                ' box gives 0, so the conversion always runs. The results are shown only when the
                ' source box has text.
                miCambioCoor.Utm2Grados(CType(Val(txtDatos_5.Text), Single), CType(Val(txtDatos_6.Text), Single), 30, "N", X, Y)
                If txtDatos_5.Text = "" Then
                    txtDatos_26.Text = ""
                Else
                    ' Splits the decimal degrees into a prefix sNS, whole degrees, minutes and
                    ' seconds. The seconds are rounded to one decimal, giving text such as prefix
                    ' & 40º 25' 12.3".
                    funGene.funMates.GradoMinutoSegundo(X, sNS, Grados, Minutos, Segundos, 5)
                    txtDatos_26.Text = sNS & CStr(Grados) & "º " & CStr(Minutos) & "' " & CStr(Math.Round(CDbl(Segundos), 1)) & """"
                End If

                If txtDatos_6.Text = "" Then
                    txtDatos_27.Text = ""
                Else
                    funGene.funMates.GradoMinutoSegundo(Y, sNS, Grados, Minutos, Segundos, 5)
                    txtDatos_27.Text = sNS & CStr(Grados) & "º " & CStr(Minutos) & "' " & CStr(Math.Round(CDbl(Segundos), 1)) & """"
                End If

                txtDatos_28.Text = chequeaValorNulo2String(wTablaPresas, numLin, "COSTE", "##0.00")
                txtDatos_29.Text = chequeaValorNulo2String(wTablaPresas, numLin, "OBSERVA", "")

                ' Checking the formatted boxes for emptiness keeps null columns away from
                ' CSng/CInt. The ratio is SUP_EMBAL scaled by 1,000,000 over ANCHO squared. For
                ' example, 0.5 and 500 give 500000/250000 = 2.00, which is at least 1, so
                ' optDatos_0 is checked.
                If txtDatos_11.Text = "" Or txtDatos_13.Text = "" Then
                    TextBox2.Text = ""
                Else
                    ancoEm = CSng(wTablaPresas.Rows(numLin)("SUP_EMBAL")) * 1000000 / CSng(CInt(wTablaPresas.Rows(numLin)("ANCHO")) ^ 2)
                    bVal = ancoEm >= 1.0!
                    optDatos_0.Checked = bVal  ' tenemos embalse    
                    optDatos_1.Checked = Not optDatos_0.Checked ' tenemos embalse 
                    TextBox2.Text = Format(ancoEm, "##0.00")
                End If

                ' Second ratio is ALT_MEDIA over ALTO. For example, 12 over 20 gives 0.60, which
                ' is at least 0.5, so optDatos_2 is checked and optDatos_3 cleared.
                If txtDatos_12.Text = "" Or txtDatos_25.Text = "" Then
                    TextBox1.Text = ""
                Else
                    fcr = CSng(wTablaPresas.Rows(numLin)("ALT_MEDIA")) / CInt(wTablaPresas.Rows(numLin)("ALTO"))
                    bVal = fcr >= 0.5
                    optDatos_2.Checked = bVal  ' tenemos embalse    
                    optDatos_3.Checked = Not optDatos_2.Checked ' tenemos embalse 
                    TextBox1.Text = Format(fcr, "##0.00")
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' When sCadena arrives empty, builds the query and hands it back through ByRef. The base
    ''' select comes from aTablas or aTodas depending on bTiToma. Each active filter is then added
    ''' as AND ( ... ), and ORDER BY aOrden is appended. Because filters are joined with AND, the
    ''' base select must already hold a WHERE clause whenever bMapExt or bCombo is set.
    ''' </summary>
    Public Sub actualizaTabla(ByRef sCadena As String, bRefrescaCampos As Boolean, Optional bSoloLeer As Boolean = True)
        Dim wCursor As Cursor = Cursor.Current

        If sCadena = "" Then
            If bTiToma Then
                sCadena = aTablas(nTabla)
            Else
                sCadena = aTodas(nTabla)
            End If
            If bMapExt Then
                sCadena = sCadena & " AND ( " & sMarco & " )"
            End If
            If bCombo Then
                sCadena = sCadena & " AND ( " & sCombo & " )"
            End If

            sCadena = sCadena & " ORDER BY " & aOrden(nTabla)
            sCadena = sCadena & ";"
        End If

        If sCadena <> "" Then
            ' The wait cursor is put back at the end. Clearing DataSource first keeps the grid
            ' from showing the old table while it is replaced.
            Cursor.Current = Cursors.WaitCursor
            DataGrid1.DataSource = Nothing
            ' Read-only mode loads a table through SacaTabla from the database file. Write mode
            ' opens a Jet OLEDB 4.0 connection to the same file.
            If bSoloLeer Then
                'Aquí estamos en modo lectura, para lanzar la tabla no se modifica
                wTablaPresas = SacaTabla(sCadena, oArchiPresas.NombreCompleto, 0, "")
            Else
                'Estamos en modo escritura para posterior modificación
                Dim Cad As String
                Cad = ""
                Cad = Cad & "Provider=Microsoft.Jet.OLEDB.4.0;"
                Cad = Cad & "Data Source=" & oArchiPresas.NombreCompleto & ";"
                conn.ConnectionString = Cad

                ' The command builder derives insert and delete commands from the select, so the
                ' query needs a key column such as [ID]. The fields conn, da and cb stay alive for
                ' later writes.
                da = New OleDb.OleDbDataAdapter(sCadena, conn)
                cb = New OleDb.OleDbCommandBuilder(da)
                da.InsertCommand = cb.GetInsertCommand()
                da.DeleteCommand = cb.GetDeleteCommand()

                wTablaPresas = New DataTable
                da.Fill(wTablaPresas)
                ' Keeps the currency manager of the new table so that edits and navigation
                ' elsewhere go through the same binding.
                enlaceBase = Me.BindingContext(wTablaPresas)
            End If

            If Not wTablaPresas Is Nothing Then
                Me.DataGrid1.DataSource = wTablaPresas
                personalizaTabla()
                If bRefrescaCampos Then
                    ' Setting numLin to -1 makes 0 differ from it, so cambiaLinea refreshes the
                    ' fields even if row 0 was already current.
                    numLin = -1
                    cambiaLinea(0, False, False)
                End If
                If wTablaPresas.Rows.Count > 0 Then
                    DataGrid1.Select(0)
                End If
            End If

            Cursor.Current = wCursor
        End If

    End Sub

    ''' <summary>
    ''' For table 0, limits rows to ELI_MANU = 0, rebuilds aTablas(0) and sorts by [ID]. It reloads
    ''' only when bTiToma is set, because only then does the string overload read aTablas.
    ''' </summary>
    Public Sub actualizaTabla(nTipo As Integer, bRefrescaCampos As Boolean)
        Dim nT As Integer = nTabla
        If nT = 0 Then
            sWhere = "ELI_MANU = 0"
            asignaTabla(True)
            aOrden(nT) = "[ID]"
        End If

        If bTiToma Then
            actualizaTabla("", bRefrescaCampos, True)
        End If

    End Sub

    ''' <summary>
    ''' CInt rounds the rectangle bounds to whole units before they reach the integer overload.
    ''' </summary>
    Public Sub actualizaTabla(r As clsGeoRectangulo, bRefrescaCampos As Boolean)

        actualizaTabla(CInt(r.xMin), CInt(r.xMax), CInt(r.yMin), CInt(r.yMax), bRefrescaCampos)

    End Sub

    ''' <summary>
    ''' The map filter is always stored but reloads only when bMapExt is set, since otherwise the
    ''' string overload ignores sMarco.
    ''' </summary>
    Public Sub actualizaTabla(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, bRefrescaCampos As Boolean)
        asignaMarco(nX1, nX2, nY1, nY2)

        If bMapExt Then
            actualizaTabla("", bRefrescaCampos, True)
        End If

    End Sub

    ''' <summary>
    ''' Stores the basin filter and always reloads; the filter takes effect only if bCombo is set.
    ''' </summary>
    Public Sub actualizaTabla(acc As vTipoDuplo, bRefrescaCampos As Boolean)

        asignaCombo(acc)
        actualizaTabla("", bRefrescaCampos, True)

    End Sub

    ''' <summary>
    ''' Filters aItem(nTabla), which is CUENCA after iniciaCadenas, on two codes. For example, nIDE
    ''' 12 gives "CUENCA = 7012 OR CUENCA = 8012". W_CUE must have a row at index acc.nIDE or the
    ''' lookup throws.
    ''' </summary>
    Private Sub asignaCombo(acc As vTipoDuplo)
        Dim numDo As Integer

        numDo = CInt(W_CUE.Rows(acc.nIDE).Item(1))
        sCombo = ""
        sCombo = sCombo & "    " & aItem(nTabla) & " = " & CStr(7000 + acc.nIDE) & " "
        sCombo = sCombo & " OR " & aItem(nTabla) & " = " & CStr(8000 + acc.nIDE) & " "

    End Sub

    Private Sub asignaMarco(r As clsGeoRectangulo)

        asignaMarco(CInt(r.xMin), CInt(r.xMax), CInt(r.yMin), CInt(r.yMax))

    End Sub

    ''' <summary>
    ''' Uses strict inequalities, so dams exactly on the frame edge are left out. For example,
    ''' 400000..410000 gives "X_PUNTO &gt; 400000 AND X_PUNTO &lt; 410000 AND ...".
    ''' </summary>
    Private Sub asignaMarco(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer)
        Dim mic As String, mic2 As String

        mic = "X_PUNTO"
        mic2 = "Y_PUNTO"
        sMarco = ""
        sMarco = sMarco & " " & mic & " > " & CStr(nX1) & " AND "
        sMarco = sMarco & " " & mic & " < " & CStr(nX2) & " AND "
        sMarco = sMarco & " " & mic2 & " > " & CStr(nY1) & " AND "
        sMarco = sMarco & " " & mic2 & " < " & CStr(nY2) & " "

    End Sub

    ''' <summary>
    ''' Both tables share the column list CampoC. Only the PRESAS_ORD table gets a WHERE clause, and
    ''' only when sWhere is non-empty.
    ''' </summary>
    Private Sub asignaTabla(Optional bPresasBD As Boolean = True)
        Dim CampoC As String

        CampoC = "[ID],[CUENCA],[TRAMO],[PUNTO],[ALTO],[ITEM],[X_PUNTO],[Y_PUNTO],[X_DCHA],[Y_DCHA],[X_IZDA],[Y_IZDA],[ANCHO],[ALT_MEDIA],[SUP_EMBAL],[VOL_EMBAL],[VERTIENTE],[APORTACION],[V_REGULADO],[V_REBOSADO],[REGULACION],[DIAS_AGUA],[PRECIPITAC],[C_ESCORREN],[NO_PERME],[UTILIZA],[COSTE],[REFEREN],[OBSERVA],[XMIN],[YMIN],[XMAX],[YMAX],[X_Y],[X_Y_CUEN],[ELI_MANU]"

        If bPresasBD Then
            sTablaPresas = "PRESAS_ORD_2007_09_28"
            aTablas(0) = "SELECT " & CampoC & " FROM " & sTablaPresas & " "
            If sWhere <> "" Then
                aTablas(0) = aTablas(0) & "WHERE " & sWhere & " "
            End If
        Else
            sTablaPresas = "PRESAS_DEFI"
            aTablas(0) = "SELECT " & CampoC & " FROM " & sTablaPresas & " "
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Runs only when aPresas has an upper bound above 0 and the active layer file is ALI_CUEN,
    ''' compared in upper case. The search radius is the larger of 5 and scale/500; a scale of 10000
    ''' gives 20.
    ''' </summary>
    Public Sub calculaPresasVista(nXX As Double, nYY As Double)
        Dim oro As Data.DataRow
        Dim area As clsGeoRectangulo = Nothing
        Dim aPresasNuevas As ArrayList
        Dim Ca As Integer, nradio As Integer

        If UBound(aPresas) > 0 Then
            If UCase(_miFormularioVista.capaActiva.Archivo.NombreArchivo()) = "ALI_CUEN" Then
                oro = _miFormularioVista.DoBusca(nXX, nYY, fMax(5.0F, CSng(_miFormularioVista.EscalaVista / 500.0)), area, 0)
                ' Basin code is C_CH*1000 + C_CUEN. For example, 3 and 45 give 3045. Val turns
                ' non-numeric text into 0, and a code of 0 skips the work.
                Ca = CInt(Val(oro("C_CH"))) * 1000 + CInt(Val(oro("C_CUEN")))
                If Ca > 0 Then
                    ' Draws a small filled blue circle at the clicked point as a marker before the
                    ' dams are computed. Using disposes the pen and brush, and the graphics
                    ' wrapper is disposed after the refresh.
                    Dim g As New clsGrafico(_miFormularioVista.Lienzo)
                    nradio = 3
                    Using pnCirculo As New Pen(Color.Blue), brCirculo As New SolidBrush(Color.Blue)
                        g.DibujarCirculo(_miFormularioVista.fUTM2Punto(nXX, nYY), nradio, pnCirculo, brCirculo)
                        g.Actualizar()
                    End Using
                    g.Dispose()
                    ' A Nothing result means no dam could be generated: a message is shown and
                    ' nothing is saved. Otherwise each vPresa is passed to presaGraba.
                    aPresasNuevas = calculaPresas(Ca, nXX, nYY, aPresas, True)
                    If aPresasNuevas Is Nothing Then
                        MsgBox("No se ha podido generar presa en X: " & nXX & " Y: " & nYY)
                        Exit Sub
                    End If
                    For Each embs As vPresa In aPresasNuevas
                        presaGraba(embs)
                    Next embs

                End If
            Else
                MsgBox("La capa activa debe ser la de Cuencas")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Does nothing unless the row changes or bMeMeto forces a refresh. Fields and title are
    ''' updated before the Nothing check, so they are cleared even without a table. numLin must be a
    ''' valid row index when rows exist.
    ''' </summary>
    Public Sub cambiaLinea(nnn As Integer, Optional bRecuadroEstudio As Boolean = False, Optional bMeMeto As Boolean = False)
        Dim xmi As Single, ymi As Single, xma As Single, yma As Single, elRecuadro As clsGeoRectangulo
        Dim escala As Integer
        Dim nX As Single, nY As Single
        Dim nFase As Integer

        If nnn <> numLin Or bMeMeto Then
            numLin = nnn
            actualizaCampos()
            escribeTitulo()

            If wTablaPresas Is Nothing Then Exit Sub
            If wTablaPresas.Rows.Count > 0 Then
                ' Pads the record's bounding box by 250 units on every side. For example, XMIN
                ' 400000 becomes 399750.
                xmi = CSng(wTablaPresas.Rows(numLin)("XMIN")) - 250
                ymi = CSng(wTablaPresas.Rows(numLin)("YMIN")) - 250
                xma = CSng(wTablaPresas.Rows(numLin)("XMAX")) + 250
                yma = CSng(wTablaPresas.Rows(numLin)("YMAX")) + 250
                elRecuadro = New clsGeoRectangulo(xmi, ymi, xma, yma)
                _miFormularioVista.RecuadroElemento = elRecuadro
                If CheckBox1.Checked Then
                    _miFormularioVista.SetRecuadroMapa(elRecuadro, True, True, True, False)
                    ' Non-numeric text leaves the scale at 0. A scale of 1000 or less keeps the
                    ' zoom set by SetRecuadroMapa.
                    If IsNumeric(TextBox3.Text) Then escala = CInt(TextBox3.Text)
                    If escala > 1000 Then
                        _miFormularioVista.EscalaVista = escala
                    End If
                Else
                    If bRecuadroEstudio Then
                        _miFormularioVista.SetRecuadroMapa(_miFormularioVista.GetRecuadroMapa(funVistas.TipoRecuadroVista.ZonaEstudio), True, True, True, False)
                    Else
                        _miFormularioVista.RefrescaEstaVista(True, True)
                    End If
                End If

                ' Raises CambioEnTabla with ITEM, the dam point and ALTO as the phase, so
                ' listeners can follow the selected dam.
                nX = CSng(wTablaPresas.Rows(numLin)("X_PUNTO"))
                nY = CSng(wTablaPresas.Rows(numLin)("Y_PUNTO"))
                nFase = CInt(wTablaPresas.Rows(numLin)("ALTO"))
                RaiseEvent CambioEnTabla(CStr(wTablaPresas.Rows(numLin)("ITEM")), nX, nY, nFase)

            Else
                If bRecuadroEstudio Then
                    _miFormularioVista.SetRecuadroMapa(_miFormularioVista.GetRecuadroMapa(funVistas.TipoRecuadroVista.ZonaEstudio), True, True, True, False)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Adds one entry per W_CUE row, using column 8 as the id and column 2 as the text, then a
    ''' final "Todas las presas" entry with id 0. Nothing is added when W_CUE is Nothing.
    ''' </summary>
    Public Sub cargaCombos()
        Dim i As Integer

        ComboBox_2.Items.Clear()
        If W_CUE Is Nothing = False Then
            For i = 0 To W_CUE.Rows.Count - 1
                ComboBox_2.Items.Add(New vTipoDuplo(CInt(W_CUE.Rows(i).Item(8)), CStr(W_CUE.Rows(i).Item(2))))
            Next i
            ComboBox_2.Items.Add(New vTipoDuplo(0, "Todas las presas"))
        End If

    End Sub

    ''' <summary>
    ''' The record number is the grid's current row plus one, capped at the row count. For example,
    ''' row index 4 of 10 gives "Tabla: Presas     registro: 5 de 10". Any exception, such as
    ''' wTablaPresas being Nothing, is caught and the title is replaced with the connection-failure
    ''' text.
    ''' </summary>
    Public Sub escribeTitulo()
        Dim sCadena As String = ""
        Dim sTitulo As String

        Select Case nTabla
            Case 0
                sCadena = "Presas"
        End Select
        Try
            sTitulo = ""
            sTitulo = sTitulo & "Tabla: "
            sTitulo = sTitulo & sCadena
            sTitulo = sTitulo & Space(5)
            sTitulo = sTitulo & "registro: "
            If (wTablaPresas.Rows.Count > 0) Then
                sTitulo = sTitulo & CStr(fMin(DataGrid1.CurrentCell.RowNumber + 1, wTablaPresas.Rows.Count))
                sTitulo = sTitulo & " de " & CStr(wTablaPresas.Rows.Count)
            Else
                sTitulo = sTitulo & "no hay registros"
            End If
        Catch ex As Exception
            sTitulo = ""
            sTitulo = sTitulo & "No se ha podido conectar con la tabla "
            sTitulo = sTitulo & sCadena
        End Try
        Me.DataGrid1.CaptionText = sTitulo

    End Sub

    ''' <summary>
    ''' Copies a computed vPresa into a DataRow and adds the derived fields: the regulation
    ''' percentage, the basin code, the bounding box and the encoded outline.
    ''' </summary>
    Private Sub grabarDatosPresa(dr As Data.DataRow, esaPresa As vPresa)
        Dim nCuenca As Long
        Dim lItemXXXPresa As Long
        Dim xyz2 As String, ID As Integer
        Dim xMin As Integer, xMax As Integer, yMin As Integer, yMax As Integer
        Dim cambio As New clsCambioBase
        Dim p As PointF
        Dim regula As Byte
        Dim njjX As String, njjY As String, curXXXX As String

        ' Regulation as a percentage of inflow, rounded by CByte; 30 over 120 gives 25. A result
        ' above 255 or a zero nAporta makes CByte throw.
        regula = CByte(esaPresa.nRegulacion * 100.0 / esaPresa.nAporta)
        lItemXXXPresa = esaPresa.nItem
        ' Integer division drops the last three digits of the item. For example, 3045012 gives
        ' basin 3045.
        nCuenca = CInt(lItemXXXPresa \ 1000)

        ' Sentinel starting values that any real UTM point replaces. An empty outline keeps them
        ' as the stored box.
        xMin = 999999
        xMax = 0
        yMin = 9999999
        yMax = 0

        For Each p In esaPresa.embalse
            xMin = fMin(xMin, CInt(p.X))
            yMin = fMin(yMin, CInt(p.Y))
            xMax = fMax(xMax, CInt(p.X))
            yMax = fMax(yMax, CInt(p.Y))
        Next p
        xyz2 = ""
        ' Stores each outline point as offsets from the box minimum, each converted by
        ' Decimal2Base and followed by "&". The whole string ends with "#".
        For Each p In esaPresa.embalse
            njjX = cambio.Decimal2Base(CInt(p.X - xMin))
            njjY = cambio.Decimal2Base(CInt(p.Y - yMin))
            xyz2 = Trim(xyz2) & njjX & "&" & njjY & "&"
        Next p
        xyz2 = Trim(xyz2) & "#"

        curXXXX = restriccionesPresa(esaPresa.nRestric)

        ' The new ID is the last row's ID plus one. This relies on the table being sorted by [ID]
        ' and having at least one row; an empty table throws.
        ID = CInt(wTablaPresas.Rows(wTablaPresas.Rows.Count - 1).Item("ID")) + 1

        dr.Item("ID") = CStr(ID)
        dr.Item("ITEM") = CStr(lItemXXXPresa)
        dr.Item("CUENCA") = CStr(nCuenca)
        dr.Item("TRAMO") = "0"
        dr.Item("PUNTO") = "0"
        dr.Item("X_PUNTO") = esaPresa.puntoCent.X
        dr.Item("Y_PUNTO") = esaPresa.puntoCent.Y

        dr.Item("X_DCHA") = esaPresa.puntoDcha.X
        dr.Item("Y_DCHA") = esaPresa.puntoDcha.Y
        dr.Item("X_IZDA") = esaPresa.puntoIzda.X
        dr.Item("Y_IZDA") = esaPresa.puntoIzda.Y

        dr.Item("ALTO") = esaPresa.nAlto
        dr.Item("ANCHO") = esaPresa.nAncho
        dr.Item("ALT_MEDIA") = esaPresa.nAltuMed
        dr.Item("SUP_EMBAL") = esaPresa.nSuperficie
        dr.Item("VOL_EMBAL") = esaPresa.nVolumen
        dr.Item("VERTIENTE") = esaPresa.nCuenca
        dr.Item("APORTACION") = esaPresa.nAporta
        dr.Item("V_REGULADO") = esaPresa.nRegulacion
        ' V_REBOSADO is the inflow not regulated, nAporta minus nRegulacion.
        dr.Item("V_REBOSADO") = esaPresa.nAporta - esaPresa.nRegulacion

        dr.Item("REGULACION") = regula
        dr.Item("DIAS_AGUA") = esaPresa.nConAgua

        dr.Item("PRECIPITAC") = esaPresa.nPrecipita
        dr.Item("C_ESCORREN") = esaPresa.nCoefEscor
        dr.Item("NO_PERME") = esaPresa.nPerme
        dr.Item("UTILIZA") = esaPresa.nUsosSi
        dr.Item("COSTE") = esaPresa.nCosteAgua
        dr.Item("REFEREN") = esaPresa.sReferencia
        dr.Item("OBSERVA") = curXXXX

        dr.Item("XMIN") = xMin
        dr.Item("YMIN") = yMin
        dr.Item("XMAX") = xMax
        dr.Item("YMAX") = yMax
        dr.Item("X_Y") = xyz2

    End Sub

    ''' <summary>
    ''' Sizes the per-table arrays to a single entry for table 0, sorted by [ID] and filtered by
    ''' CUENCA. It must run before any query indexes them with nTabla; it also fills the basin
    ''' combo.
    ''' </summary>
    Private Sub iniciaCadenas()
        Dim i As Integer

        i = 0
        ReDim aTablas(i)
        ReDim aOrden(i)

        ReDim aBusca(0)
        ReDim aItem(0)

        aOrden(0) = "[ID]"

        aBusca(0) = "ITEM"
        aItem(0) = "CUENCA"

        cargaCombos()
    End Sub

    ''' <summary>
    ''' Keeps a single form instance and creates a new one only when there is none or the old one
    ''' was disposed. The form is brought to the front in either case.
    ''' </summary>
    Public Shared Function Instance(oVista As clsVista, TablaCuencas As DataTable) As frmTablaPresas

        If (ChildInstance Is Nothing OrElse ChildInstance.IsDisposed) Then
            ChildInstance = New frmTablaPresas(oVista, TablaCuencas)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function


End Class
