' Shows dam records from a Jet database file in a grid and in a panel of detail fields, and builds
' the SQL that loads them. asignaTabla puts a fixed column list, the source table and the optional
' sWhere filter into aTablas(0); asignaMarco stores a map bounding-box condition in sMarco.
' actualizaTabla joins these with the sort order, loads the result into wTablaPresas (read-only or
' through an editable adapter) and binds it to DataGrid1. actualizaCampos then copies row numLin
' of that table into the text boxes, adding geographic coordinates and two ratio indicators.
' asignaTabla and asignaMarco must run before a reload with an empty query, because that reload
' reads aTablas, aOrden and sMarco.
Imports System.Data.OleDb
Imports System.Math

Imports funGene.funADO
Imports funGene.funListas
Imports funGene.funFechas
Imports funGene.funMates
Imports funGene.funSql
Imports funGene.funToString

Imports funGene.clsCoordena
Imports funGene.clsGeoRectangulo

Imports funGene.clsArchivo
Imports funGene.clsBBDD
Imports funGene.clsParametros

Imports funGene.frmExportaDat
Imports funGene.frmControlFechas
Imports funGene.frmEspera
Imports funGene.frmMensaje2

Imports funGene.modGlobales

Imports funGDI.clsColores


Imports brimeTec.modProyecto
Imports brimeTec.clsProyecto
Imports brimeTec.clsCapaShape
Imports brimeTec.clsVista

Imports funPresas.vPresa

Imports braraZo.ctlPanelGrafico
Imports braraZo.ctlBarraEstado
Imports braraZo.ctlEstadoTrabajo
Imports braraZo.ctlDataGridBusqueda
Partial Public Class frmPresas
    Inherits System.Windows.Forms.Form

    Public WithEvents bAceptar_10 As System.Windows.Forms.Button
    Public WithEvents bAceptar_11 As System.Windows.Forms.Button

    Dim WithEvents fCuenca As frmCuencas

    Public Property miCapa() As clsCapaShape
        Get
            miCapa = _miCapaAux
        End Get
        Set(ByVal oCapaNueva As clsCapaShape)
            _miCapaAux = oCapaNueva
        End Set
    End Property


    Public Property miVista() As clsVista
        Get
            miVista = _miFormularioVista
        End Get
        Set(ByVal oVista As clsVista)
            _miFormularioVista = oVista
        End Set
    End Property

    Public Property Presa() As vPresa
        Get
            Presa = miPresa
        End Get
        Set(ByVal vDato As vPresa)
            miPresa = vDato
        End Set
    End Property

    Dim aPresas(1) As Integer '0=EXIS '1=NUEV
    Dim nAltoMax As Integer = 100 : Dim nAltoMin As Integer = 5

    Dim miCambioCoor As clsCoordena = New clsCoordena(9) '31N

    ''' <summary>
    ''' Filter set by actualizaTabla(nTipo) and read by asignaTabla, which applies it only to the
    ''' definitive table.
    ''' </summary>
    Dim sWhere As String = ""

    ''' <summary>
    ''' The view and the date range are stored before InitializeComponent, so they are already set
    ''' when the designer code runs.
    ''' </summary>
    Public Sub New(ByVal oVista As clsVista, ByVal _fIni As Date, ByVal _fFin As Date)

        MyBase.New()

        '2008-01-08
        _miFormularioVista = oVista

        fIni_Presas = _fIni
        fFin_Presas = _fFin

        'Llamada necesaria para el diseñador.
        InitializeComponent()
    End Sub

    Private Shared ChildInstance As frmPresas = Nothing

    ' This function returns a reference to the one and 
    ' only instance of the Child class. Once the object is 
    ' instantiated, this function just returns its handle.
    Public Shared Function Instance(ByVal oVista As clsVista, ByVal _fIni As Date, ByVal _fFin As Date) As frmPresas

        ' A new form is built only when there is none yet or the previous one has been closed and
        ' disposed. An existing live form is reused and keeps its original view and dates, so the
        ' arguments of later calls are ignored.
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmPresas(oVista, _fIni, _fFin)
        End If
        ChildInstance.BringToFront()
        Instance = ChildInstance

    End Function

    ''' <summary>
    ''' Empties every detail field and the date label. Because optDatos_0 has just been cleared,
    ''' optDatos_1 and optDatos_3 both end up checked.
    ''' </summary>
    Private Sub limpiaCampos()
        txtDatos_0.Text = ""
        txtDatos_1.Text = ""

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

        txtDatos_21.Text = ""
        txtDatos_22.Text = ""
        txtDatos_23.Text = ""
        txtDatos_24.Text = ""
        txtDatos_25.Text = ""

        txtDatos_26.Text = ""
        txtDatos_27.Text = ""
        txtDatos_28.Text = ""
        txtDatos_29.Text = ""

        lblFecha.Text = ""

        optDatos_0.Checked = False
        optDatos_1.Checked = Not optDatos_0.Checked

        optDatos_2.Checked = False
        optDatos_3.Checked = Not optDatos_0.Checked

        TextBox1.Text = ""
        TextBox2.Text = ""

    End Sub

    Private Sub actualizaCampos()
        Dim bCelda As Boolean
        Dim grad As Integer, _Grad As Double, _Latitud As Double
        Dim min As Integer
        Dim seg As Single, kIndex As Single
        Dim fIni As String, fFin As String

        Dim sTexto As String = ""
        ' Nothing is filled while numLin is negative, which is how actualizaTabla leaves the panel
        ' blank after a reload. An empty string from chequeaValorNulo2String is treated as a
        ' missing value in the checks below.
        If Not wTablaPresas Is Nothing AndAlso wTablaPresas.Rows.Count > 0 And numLin >= 0 Then
            txtDatos_0.Text = chequeaValorNulo2String(wTablaPresas, numLin, "ITEM") 'txt0
            txtDatos_1.Text = chequeaValorNulo2String(wTablaPresas, numLin, "CUENCA") 'txt1
            'txt2

            txtDatos_5.Text = chequeaValorNulo2String(wTablaPresas, numLin, "X_PUNTO") 'txt3
            txtDatos_6.Text = chequeaValorNulo2String(wTablaPresas, numLin, "Y_PUNTO") 'txt4
            '2006-06-21
            txtDatos_7.Text = chequeaValorNulo2String(wTablaPresas, numLin, "X_DCHA") 'txt5
            txtDatos_8.Text = chequeaValorNulo2String(wTablaPresas, numLin, "Y_DCHA") 'txt6
            '2006-06-21
            txtDatos_9.Text = chequeaValorNulo2String(wTablaPresas, numLin, "X_IZDA") 'txt7
            txtDatos_10.Text = chequeaValorNulo2String(wTablaPresas, numLin, "Y_IZDA") 'txt8

            txtDatos_11.Text = chequeaValorNulo2String(wTablaPresas, numLin, "ANCHO") 'txt9
            txtDatos_12.Text = chequeaValorNulo2String(wTablaPresas, numLin, "ALTO") 'txt10
            txtDatos_13.Text = chequeaValorNulo2String(wTablaPresas, numLin, "SUP_EMBAL", "#,###,###,##0.00")  'txt11
            txtDatos_14.Text = chequeaValorNulo2String(wTablaPresas, numLin, "VOL_EMBAL", "#,###,###,##0")  'txt12
            txtDatos_15.Text = chequeaValorNulo2String(wTablaPresas, numLin, "VERTIENTE", "#,###,###,##0.00") 'txt13
            txtDatos_16.Text = chequeaValorNulo2String(wTablaPresas, numLin, "APORTACION", "#,###,###,##0") 'txt14
            txtDatos_21.Text = chequeaValorNulo2String(wTablaPresas, numLin, "PRECIPITAC", "#,###,###,##0") 'txt15
            txtDatos_22.Text = chequeaValorNulo2String(wTablaPresas, numLin, "C_ESCORREN", "##0.00") 'txt16
            txtDatos_23.Text = chequeaValorNulo2String(wTablaPresas, numLin, "NO_PERME") 'txt17
            txtDatos_24.Text = chequeaValorNulo2String(wTablaPresas, numLin, "UTILIZA") 'txt18
            txtDatos_25.Text = chequeaValorNulo2String(wTablaPresas, numLin, "ALT_MEDIA", "##0.00") 'txt19

            ' Val turns empty text into 0, so the conversion runs even when there are no
            ' coordinates. The empty checks below then blank the output boxes.
            miCambioCoor.Utm2Grados(CSng(Val(txtDatos_5.Text)), CSng(Val(txtDatos_6.Text)), 30, "N", _Latitud, _Grad)

            'LONGITUD
            If txtDatos_5.Text = "" Then
                txtDatos_26.Text = ""
            Else
                ' The value returned into _Latitud fills the longitude box and _Grad fills the
                ' latitude box. For example, sign text S, grad 2, min 30 and seg 15.27 give S2º
                ' 30' 15.3".
                GradoMinutoSegundo(_Latitud, sTexto, grad, min, seg, 5)
                txtDatos_26.Text = sTexto & grad & "º " & min & "' " & Round(seg, 1) & """"
            End If

            'LATITUD
            If txtDatos_6.Text = "" Then
                txtDatos_27.Text = ""
            Else
                GradoMinutoSegundo(_Grad, sTexto, grad, min, seg, 5)
                txtDatos_27.Text = sTexto & grad & "º " & min & "' " & Round(seg, 1) & """"
            End If

            txtDatos_28.Text = chequeaValorNulo2String(wTablaPresas, numLin, "COSTE2", "##0.00") 'txt21
            txtDatos_29.Text = chequeaValorNulo2String(wTablaPresas, numLin, "OBSERVA") 'txt22

            ' If ANCHO or SUP_EMBAL is missing, only TextBox2 is cleared, and optDatos_0 and
            ' optDatos_1 keep their previous state.
            If txtDatos_11.Text = "" Or txtDatos_13.Text = "" Then
                TextBox2.Text = ""
            Else
                ' SUP_EMBAL is scaled by 1,000,000 and divided by the square of ANCHO rounded to
                ' an integer. SUP_EMBAL 0.25 with ANCHO 500 gives 250000 / 250000 = 1.00, which
                ' checks optDatos_0. An ANCHO of 0 gives Single infinity, not an exception.
                kIndex = CSng(wTablaPresas.Rows(numLin).Item("SUP_EMBAL")) * CSng(1000 ^ 2) / CSng(CInt(wTablaPresas.Rows(numLin).Item("ANCHO")) ^ 2)
                bCelda = kIndex >= 1
                optDatos_0.Checked = bCelda
                optDatos_1.Checked = Not optDatos_0.Checked
                TextBox2.Text = Format(kIndex, "##0.00")
            End If


            If txtDatos_12.Text = "" Or txtDatos_25.Text = "" Then
                TextBox1.Text = ""
            Else
                ' ALT_MEDIA divided by ALTO rounded to an integer. ALT_MEDIA 12 with ALTO 20 gives
                ' 0.60, which reaches the 0.5 threshold and checks optDatos_2.
                kIndex = CSng(wTablaPresas.Rows(numLin).Item("ALT_MEDIA")) / CInt(wTablaPresas.Rows(numLin).Item("ALTO"))
                bCelda = kIndex >= 0.5
                optDatos_2.Checked = bCelda
                optDatos_3.Checked = Not optDatos_2.Checked
                TextBox1.Text = Format(kIndex, "##0.00")
            End If

            fIni = chequeaValorNulo2String(wTablaPresas, numLin, "FECHA_INI")
            fFin = chequeaValorNulo2String(wTablaPresas, numLin, "FECHA_FIN")
            ' The range is shown only when both dates exist. Otherwise lblFecha keeps whatever
            ' text it already had.
            If fIni <> "" And fFin <> "" Then
                lblFecha.Text = "De " & Format(CDate(CadenaFecha(fIni)), "dd/MM/yyyy") & " a " & Format(CDate(CadenaFecha(fFin)), "dd/MM/yyyy")
            End If
        End If
    End Sub

    ''' <summary>
    ''' sCadena is ByRef, so when it arrives empty the query built here is handed back to the
    ''' caller. The appended marco begins with AND, so it relies on aTablas(nTabla) already ending
    ''' in a WHERE clause.
    ''' </summary>
    Public Sub actualizaTabla(ByRef sCadena As String, ByVal bRefrescaCampos As Boolean, Optional ByVal bSoloLeer As Boolean = True)
        Dim myConn As OleDbConnection = New OleDbConnection
        'Carga una tabla Presas

        Dim cmdBuilder As OleDbCommandBuilder
        ' The current cursor is saved so it can be restored after the wait cursor.
        Dim cur = Cursor.Current

        If sCadena = "" Then

            sCadena = aTablas(nTabla)

            If bMapExt Then
                sCadena = sCadena & " AND ( " & sMarco & " )"
            End If

            sCadena = sCadena & " ORDER BY " & aOrden(nTabla)
            sCadena = sCadena & ";"
        End If

        If sCadena <> "" Then
            Cursor.Current = Cursors.WaitCursor

            ' The grid is detached before wTablaPresas is replaced, so it never shows a table that
            ' is being swapped out.
            DataGrid1.DataSource = Nothing

            ' The read-only path loads through SacaTabla. The other path keeps the adapter in da,
            ' with generated insert and delete commands, and a binding manager in enlaceBase, so
            ' later edits can be written back to the same file.
            If bSoloLeer Then
                wTablaPresas = funGene.funADO.SacaTabla(sCadena, oArchiPresas.NombreCompleto)
            Else 'DATOS TIPO INFORME2011
                Dim sConexion As String = ""
                sConexion = sConexion & "Provider=Microsoft.Jet.OLEDB.4.0;"
                sConexion = sConexion & "Data Source=" & oArchiPresas.NombreCompleto & ";"

                myConn.ConnectionString = sConexion

                da = New OleDbDataAdapter(sCadena, myConn)

                cmdBuilder = New OleDbCommandBuilder(da)

                da.InsertCommand = cmdBuilder.GetInsertCommand
                da.DeleteCommand = cmdBuilder.GetDeleteCommand

                wTablaPresas = New DataTable
                da.Fill(wTablaPresas)

                'Crea el enlace
                enlaceBase = Me.BindingContext(wTablaPresas)

            End If

            'Asigna la tabla al grid
            If Not wTablaPresas Is Nothing Then

                DataGrid1.DataSource = wTablaPresas
                personalizaTabla()

                ' numLin is set to -1 before cambiaLinea(0, ...), so no index into the old table
                ' survives the reload.
                If bRefrescaCampos Then
                    'Vuelvo a poner los campos a vacios
                    numLin = -1
                    cambiaLinea(0, False, False)
                End If

                ' Row 0 is selected only when the new table has rows.
                If wTablaPresas.Rows.Count > 0 Then
                    DataGrid1.Select(0)
                End If
            End If

            Cursor.Current = cur
        End If
    End Sub

    Public Sub actualizaTabla(ByVal nTipo As Integer, bRefrescaCampos As Boolean, bLasDefinitivas As Boolean, bSoloLeer As Boolean)
        ' Case 0 keeps only rows with ELI_MANU = 0. Cases 1 to 4 also keep rows whose ELI_MANU is
        ' greater than nTipo; for example, nTipo 2 keeps 0, 3, 4 and higher and drops 1 and 2. Any
        ' other value removes the filter.
        Select Case nTipo
            Case 0
                sWhere = "ELI_MANU = 0"

                asignaTabla(bLasDefinitivas)
            Case 1, 2, 3, 4
                sWhere = "ELI_MANU = 0 OR ELI_MANU > " & nTipo.ToString & ""
                asignaTabla(bLasDefinitivas)
            Case Else
                sWhere = ""
                asignaTabla(bLasDefinitivas)
        End Select

        ' Sort slot 0 is set to the ID column before the query is rebuilt from an empty string.
        aOrden(0) = "[ID]"

        actualizaTabla("", bRefrescaCampos, bSoloLeer)
    End Sub

    Public Sub actualizaTabla(ByVal r As clsGeoRectangulo, bRefrescaCampos As Boolean)
        actualizaTabla(r.xMin, r.xMax, r.yMin, r.yMax, bRefrescaCampos)
    End Sub

    ''' <summary>
    ''' The bounding box is always stored in sMarco, but the table is reloaded only when bMapExt is
    ''' set. Otherwise the stored box waits for the next reload.
    ''' </summary>
    Public Sub actualizaTabla(ByVal nX1 As Integer, ByVal nX2 As Integer, ByVal nY1 As Integer, ByVal nY2 As Integer, bRefrescaCampos As Boolean)
        asignaMarco(nX1, nX2, nY1, nY2)

        If bMapExt Then
            actualizaTabla("", bRefrescaCampos)
        End If
    End Sub

    Private Sub asignaMarco(ByVal r As clsGeoRectangulo)
        asignaMarco(r.xMin, r.xMax, r.yMin, r.yMax)
    End Sub
    ''' <summary>
    ''' The comparisons are strict, so points lying exactly on an edge of the box are left out. For
    ''' example, nX1 400000 and nX2 410000 give X_PUNTO &gt; 400000 AND X_PUNTO &lt; 410000 for the
    ''' first two terms.
    ''' </summary>
    Private Sub asignaMarco(ByVal nX1 As Integer, ByVal nX2 As Integer, ByVal nY1 As Integer, ByVal nY2 As Integer)
        Dim funcionx As String
        Dim funciony As String

        funcionx = "X_PUNTO"
        funciony = "Y_PUNTO"

        'Land31 funciones
        sMarco = ""
        sMarco = sMarco & " " & funcionx & " > " & nX1 & " AND "
        sMarco = sMarco & " " & funcionx & " < " & nX2 & " AND "
        sMarco = sMarco & " " & funciony & " > " & nY1 & " AND "
        sMarco = sMarco & " " & funciony & " < " & nY2 & " "
    End Sub

    ''' <summary>
    ''' Builds a bracketed column list such as [ID],[CUENCA],[TRAMO] and stores the SELECT in
    ''' aTablas(0). sNombreTabla records which table is the source.
    ''' </summary>
    Private Sub asignaTabla(ByVal bPresasBD As Boolean)
        Dim aCampos() As String = New String() {"CUENCA", "TRAMO", "PUNTO", "ALTO", "ITEM", "X_PUNTO", "Y_PUNTO", _
                                               "X_DCHA", "Y_DCHA", "X_IZDA", "Y_IZDA", "COTA", "ANCHO", "ALT_MEDIA", _
                                               "SUP_EMBAL", "VOL_EMBAL", "VERTIENTE", "APORTACION", "V_REGULADO", _
                                               "V_REBOSADO", "REGULACION", "DIAS_AGUA", "PRECIPITAC", "PRECIPITAC_M3", _
                                               "C_ESCORREN", "NO_PERME", "UTILIZA", "ANUALIDAD", "COSTE", "COSTE2", "REFEREN", _
                                               "OBSERVA", "XMIN", "YMIN", "XMAX", "YMAX", "X_Y", "CUENCA_SHP", "ELI_MANU", "FECHA_INI", _
                                                "FECHA_FIN"}
        Dim sCampos As String = "[ID]"

        For j As Integer = 0 To UBound(aCampos)
            sCampos = sCampos & ",[" & aCampos(j) & "]"
        Next

        ' Only the definitive table receives the sWhere filter and shows the ITEM and CUENCA
        ' fields. The user table is always selected unfiltered and hides them.
        If bPresasBD Then
            aTablas(0) = "SELECT " & sCampos & " FROM " & sTablaPresasDef & " "
            If sWhere <> "" Then
                aTablas(0) = aTablas(0) & "WHERE " & sWhere & " "
            End If
            sNombreTabla = sTablaPresasDef

            Label11.Visible = True
            txtDatos_0.Visible = True
            Label12.Visible = True
            txtDatos_1.Visible = True
        Else
            aTablas(0) = "SELECT " & sCampos & " FROM " & sTablaPresasUsu & " "
            sNombreTabla = sTablaPresasUsu

            Label11.Visible = False
            txtDatos_0.Visible = False
            Label12.Visible = False
            txtDatos_1.Visible = False
        End If
    End Sub


End Class
