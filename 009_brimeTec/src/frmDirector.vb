' Shows a location map in Mapcontrol1 and lets the user choose a polygon (aquifer, basin or
' municipality) from three tabbed combos, from a supplied data table in panMofa, or by dragging a
' frame on the map. Choosing an item reads the row's UTM corners, scales the rectangle by 1.015,
' passes it to the linked clsVista through PintaEnGuia, and raises the shared CambioEnCombo event.
' The PintaEnGuia overloads chain from integer corners to a rectangle, then to the vista update
' and read-back, and finally to the map repaint, which only happens after Load has set bMeMeto.
' Instance keeps one live form. Closing is cancelled unless CerrarMe or an accept button has set
' bCerrarForm first.
#Region " Imports "
Imports funGene
Imports braraZo
Imports funADO
Imports funGDI
Imports funSuiteCH
Imports funHidro
Imports funTrasero
Imports funVistas
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Data

#End Region

Public Class frmDirector
    ''' <summary>
    ''' Single shared form returned by Instance until it is disposed.
    ''' </summary>
    Private Shared ChildInstance As frmDirector = Nothing

    Public ReadOnly Property CodigoPoligono() As Integer
        Get
            Return codigoAcu
        End Get
    End Property

    ' Código de Búsqueda de Acuíferos
    Public ReadOnly Property CodigoBDA() As String
        Get
            ' Returns an empty string until a tab combo has set C_ACU above zero. For example, an
            ' aquifer with C_ACU 7 gives "007", a basin with C_ACU 12 and ideAcu 3 gives "1203",
            ' and a municipality with C_ACU 4021 gives "04021".
            Dim sRet As String = ""
            If C_ACU > 0 Then
                ' The positions in aTipoCombo match the tab order, so the selected tab index picks
                ' the kind of code.
                Select Case aTipoCombo(Me.TabControl1.SelectedIndex)
                    Case "Acuífero"
                        sRet = C_ACU.ToString.PadLeft(3, "0")
                    Case "Cuenca"
                        sRet = C_ACU.ToString & ideAcu.ToString.PadLeft(2, "0")
                    Case "Municipio"
                        sRet = C_ACU.ToString.PadLeft(5, "0")
                End Select
            End If
            Return sRet
        End Get
    End Property


    Public ReadOnly Property IDPoligono() As Integer
        Get
            Return ideAcu
        End Get
    End Property

    Public ReadOnly Property NombrePoligono() As String
        Get
            Return nomAcu
        End Get
    End Property

    Public ReadOnly Property X1_UTM() As Single
        Get
            Return x1
        End Get
    End Property

    Public ReadOnly Property Y1_UTM() As Single
        Get
            Return y1
        End Get
    End Property

    Public ReadOnly Property X3_UTM() As Single
        Get
            Return x3
        End Get
    End Property

    Public ReadOnly Property Y3_UTM() As Single
        Get
            Return y3
        End Get
    End Property

    Public ReadOnly Property RistraXY() As String
        Get
            Return sRistraXY
        End Get
    End Property

    ''' <summary>
    ''' Sets the flag first, so the Closing handler lets this close go through instead of cancelling
    ''' it.
    ''' </summary>
    Public Sub CerrarMe()
        bCerrarForm = True
        Me.Close()
    End Sub

    Public Function comboSelect() As String
        Return aTipoCombo(Me.TabControl1.SelectedIndex)
    End Function

    ''' <summary>
    ''' Falls back to ComboBox_1 when the combo on the selected tab is disabled, or when the tab
    ''' index is outside 0 to 2.
    ''' </summary>
    Public Function comboSelect_cmb() As ComboBox
        Select Case Me.TabControl1.SelectedIndex
            Case 0
                If ComboBox_1.Enabled Then
                    Return ComboBox_1
                End If
            Case 1
                If ComboBox_2.Enabled Then
                    Return ComboBox_2
                End If
            Case 2
                If ComboBox_3.Enabled Then
                    Return ComboBox_3
                End If
        End Select
        Return ComboBox_1
    End Function

    ''' <summary>
    ''' sCombo is a name from aTipoCombo. If it is not found, IndexOf gives -1, which only a forced
    ''' read (bAunqueNoSeVea) reaches, through Case Else. Without bAunqueNoSeVea, a combo that is
    ''' not on the visible tab returns Nothing.
    ''' </summary>
    Public ReadOnly Property linSelect(Optional ByVal sCombo As String = "", Optional ByVal bAunqueNoSeVea As Boolean = False) As DataRow
        Get
            Dim dtrRet As DataRow
            Dim i As Integer
            Dim cmb As ComboBox = Nothing

            If sCombo = "" Then
                i = TabControl1.SelectedIndex
            Else
                i = Array.IndexOf(aTipoCombo, sCombo)
            End If
            If bAunqueNoSeVea Or i = TabControl1.SelectedIndex Then
                Select Case i
                    ' Listed first so that the visible tab always goes through comboSelect_cmb,
                    ' including its fallback for a disabled combo.
                    Case TabControl1.SelectedIndex : cmb = Me.comboSelect_cmb()
                    Case 0 : cmb = ComboBox_1
                    Case 1 : cmb = ComboBox_2
                    Case 2 : cmb = ComboBox_3
                    Case Else : cmb = Me.comboSelect_cmb()
                End Select
                ' An empty selection or a non-vTipoDuploObjeto item throws here, and the Catch
                ' turns that into Nothing.
                Try
                    Dim itmSeleccionado As vTipoDuploObjeto = cmb.SelectedItem
                    dtrRet = itmSeleccionado.oDato
                    Return dtrRet
                Catch ex As Exception
                    Return Nothing
                End Try
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private _MargenVista As Integer = 0
    Public Property MargenVista() As Integer
        Get
            Return _MargenVista
        End Get
        Set(ByVal Value As Integer)
            _MargenVista = Value
        End Set
    End Property

    Public Property miVista() As clsVista
        Get
            Return _miVista
        End Get
        Set(ByVal Value As clsVista)
            _miVista = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by the constructors and read in Load to pick the layout: buttons, then combos, then data
    ''' panel, then map only.
    ''' </summary>
    Private bConBotones As Boolean = False
    Private bConCombos As Boolean = True

    ''' <summary>
    ''' True after a manual frame drag, and reset to False by every tab combo selection.
    ''' </summary>
    Private bModoManual As Boolean = False
    Public ReadOnly Property ModoManual() As Boolean
        Get
            Return bModoManual
        End Get
    End Property

    ''' <summary>
    ''' Fires when the user finishes dragging a frame on the map. The frame is pushed to the vista,
    ''' and CambioEnCombo is raised with no row. Exceptions are swallowed, so a failed repaint
    ''' leaves the manual mode set.
    ''' </summary>
    Private Sub Mapcontrol1_RatonEnAlto(ByVal nnX1 As Integer, ByVal nnY1 As Integer, ByVal nnX2 As Integer, ByVal nnY2 As Integer) Handles Mapcontrol1.RatonEnAlto
        Try
            bModoManual = True
            PintaEnGuia(nnX1, nnY1, nnX2, nnY2, True)
            RaiseEvent CambioEnCombo("Marco seleccionado manualmente", Nothing)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Filled by ComboBox_SelectedIndexChanged. The cmbMofa handler only overwrites the four
    ''' corners.
    ''' </summary>
    Private codigoAcu As Integer, C_ACU As Integer = 0, nomAcu As String, ideAcu As Integer
    Private x1 As Single, x3 As Single, y1 As Single, y3 As Single, sRistraXY As String
    Private W_ACU As DataTable = Nothing
    Private W_CUE As DataTable = Nothing
    Private W_MUNa As DataTable = Nothing
    ''' <summary>
    ''' The order must match both the tab order and the digit in the ComboBox_n names, which
    ''' ComboBox_SelectedIndexChanged reads as i - 1.
    ''' </summary>
    Private aTipoCombo() As String = New String() {"Acuífero", "Cuenca", "Municipio"}
    Private bConDatos As Boolean = False
    Private laTablaDatos As DataTable
    Private sLabelDatos As String

    Private _miVista As clsVista
    Private sArchiMDT As String
    Private bCerrarForm As Boolean = False

    ''' <summary>
    ''' soloImagen turns the combos off. A non-null TablaDatos then switches to data mode, which
    ''' overrides combo mode no matter what soloImagen says.
    ''' </summary>
    Public Sub New(ByVal oVista As clsVista, ByVal _archiMDT As String, ByVal soloImagen As Boolean, ByVal TablaDatos As DataTable, ByVal TituloTabla As String)
        _miVista = oVista
        sArchiMDT = _archiMDT

        bConBotones = False
        bConCombos = Not soloImagen
        InitializeComponent()
        If TablaDatos IsNot Nothing Then
            laTablaDatos = TablaDatos
            sLabelDatos = TituloTabla
            bConCombos = False
            bConDatos = True
        End If
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Used without a vista, so PintaEnGuia only repaints the map. Buttons are shown, and
    ''' bConCombos keeps its default of True.
    ''' </summary>
    Public Sub New(ByVal _archiMDT As String)
        _miVista = Nothing
        sArchiMDT = _archiMDT

        bConBotones = True
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' When a live instance already exists, the arguments are ignored, and the old form is brought
    ''' to front unchanged.
    ''' </summary>
    Public Shared Function Instance(ByVal oVista As clsVista, ByVal _archiMDT As String, ByVal soloImagen As Boolean, ByVal TablaDatos As DataTable, ByVal TituloTabla As String) As frmDirector
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmDirector(oVista, _archiMDT, soloImagen, TablaDatos, TituloTabla)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    Public Event MeHeMovido()
    ''' <summary>
    ''' Shared, so handlers can subscribe without holding the current instance.
    ''' </summary>
    Public Shared Event CambioEnCombo(ByVal sNombreItem As String, ByVal miFila As DataRow)
    Public Event QueMeEscondo()
    Private bMeMeto As Boolean

    Public Sub PintaEnGuia(ByVal nnX1 As Integer, ByVal nnY1 As Integer, ByVal nnX2 As Integer, ByVal nnY2 As Integer, ByVal bCambios As Boolean)
        PintaEnGuia(New clsGeoRectangulo(nnX1, nnY1, nnX2, nnY2), bCambios)
    End Sub

    ''' <summary>
    ''' When a vista is linked, the rectangle is sent to it, and then the vista's current rectangle
    ''' is drawn instead of the requested one.
    ''' </summary>
    Public Sub PintaEnGuia(ByVal r As clsGeoRectangulo, ByVal bCambios As Boolean)
        If Not Me._miVista Is Nothing Then
            _miVista.SetRecuadroMapa(r, bCambios, bCambios, True, False)
            r = _miVista.GetRecuadroMapa(TipoRecuadroVista.Actual)
        End If
        PintaEnGuia(r)
    End Sub

    ''' <summary>
    ''' bMeMeto is only set once Load has bound the picture, so Paint, Activated or Resize calls
    ''' that come earlier draw nothing. Note the argument order: xMin, xMax, yMin, yMax.
    ''' </summary>
    Public Sub PintaEnGuia(ByVal r As clsGeoRectangulo)
        If bMeMeto Then
            With r
                Mapcontrol1.repinta_box(CInt(.xMin), CInt(.xMax), CInt(.yMin), CInt(.yMax))
            End With
        End If
    End Sub

    ''' <summary>
    ''' Replaces the data-mode table and rebuilds cmbMofa from it, which clears the current
    ''' selection.
    ''' </summary>
    Public Sub cambiaTablaDatos(ByVal laTabla As DataTable)
        laTablaDatos = laTabla
        cargaCombo()
    End Sub

    ''' <summary>
    ''' Selects the first cmbMofa row whose C_ACU text equals the code, which fires
    ''' cmbMofa_SelectedIndexChanged. If nothing matches, the selection is left as it was. Every row
    ''' needs a C_ACU column.
    ''' </summary>
    Public Sub cambiaSeleccionComboAcuiferos(ByVal sCodigoAcui As String)
        Dim i As Integer = 0
        ' Por el momento solo los acuíferos
        Dim JJ As Integer
        Dim m As vTipoDuploObjeto
        Dim dr As DataRow
        For JJ = i To cmbMofa.Items.Count - 1
            m = cmbMofa.Items(JJ)
            dr = m.oDato
            If sCodigoAcui = dr("C_ACU").ToString Then
                cmbMofa.SelectedIndex = JJ
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each table is queried only while its field is Nothing, so later calls reuse the cached rows.
    ''' Column 2 (the name) is the combo text. The column order also matters to
    ''' ComboBox_SelectedIndexChanged, which reads the code at index 1 and the name at index 2.
    ''' </summary>
    Public Sub cargaCombos()
        Dim sSql As String
        Dim JJ As Integer
        Dim sCampos As String

        If W_ACU Is Nothing Then
            sCampos = "[IDE],[C_ACU],[NOM_ACU],[X1_UTM],[Y1_UTM],[X3_UTM],[Y3_UTM],[X_Y],[COLOR]"
            sSql = "SELECT " & sCampos & " FROM ACUI_UTM ORDER BY [NOM_ACU];"
            W_ACU = funADO.SacaTabla(sSql, sArchiMDT, 0, "")
            ComboBox_1.Items.Clear()
            If Not W_ACU Is Nothing Then
                For JJ = 0 To W_ACU.Rows.Count - 1
                    ComboBox_1.Items.Add(New vTipoDuploObjeto(W_ACU.Rows(JJ), W_ACU.Rows(JJ)(2)))
                Next
            End If
        End If

        If W_CUE Is Nothing Then
            sCampos = "[IDE],[C_CH],[NOMBRE],[X1_UTM],[Y1_UTM],[X3_UTM],[Y3_UTM],[X_Y],[COLOR]"
            sSql = "SELECT " & sCampos & " FROM CUEN_UTM ORDER BY [NOMBRE];"
            W_CUE = funADO.SacaTabla(sSql, sArchiMDT, 0, "")
            ComboBox_2.Items.Clear()
            If Not W_CUE Is Nothing Then
                For JJ = 0 To W_CUE.Rows.Count - 1
                    ComboBox_2.Items.Add(New vTipoDuploObjeto(W_CUE.Rows(JJ), W_CUE.Rows(JJ)(2)))
                Next
            End If
        End If

        If W_MUNa Is Nothing Then
            sCampos = "[IDE],[CODIGO],[TEXTO],[X1_UTM],[Y1_UTM],[X3_UTM],[Y3_UTM],[X_Y],[COLOR]"
            sSql = "SELECT " & sCampos & " FROM MUNI_UTM ORDER BY [TEXTO];"
            W_MUNa = funADO.SacaTabla(sSql, sArchiMDT, 0, "")
            ComboBox_3.Items.Clear()
            If Not W_MUNa Is Nothing Then
                For JJ = 0 To W_MUNa.Rows.Count - 1
                    ComboBox_3.Items.Add(New vTipoDuploObjeto(W_MUNa.Rows(JJ), W_MUNa.Rows(JJ)(2)))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rows must carry NOMBRE for the display text, and the UTM corner columns for
    ''' cmbMofa_SelectedIndexChanged.
    ''' </summary>
    Public Sub cargaCombo()
        Me.cmbMofa.Items.Clear()
        Dim dtr As DataRow
        If laTablaDatos IsNot Nothing AndAlso laTablaDatos.Rows.Count > 0 Then
            For Each dtr In laTablaDatos.Rows
                Me.cmbMofa.Items.Add(New vTipoDuploObjeto(dtr, dtr("NOMBRE").ToString))
            Next
        End If
    End Sub

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim i As Integer
        Dim bt As Button = CType(sender, Button)
        ' The index comes from the button name: 0 means Cancel, and any other value means OK.
        i = funMisce.getIndex(bt.Name)
        bCerrarForm = True
        Me.DialogResult = If(i = 0, Windows.Forms.DialogResult.Cancel, Windows.Forms.DialogResult.OK)
        ' Hidden rather than closed, so the shared instance and its selection survive for the
        ' caller to read.
        Me.Hide()
    End Sub

    Private Sub cmbMofa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMofa.SelectedIndexChanged
        If Me.cmbMofa.SelectedIndex >= 0 Then
            Dim itmSeleccionado As vTipoDuploObjeto = Me.cmbMofa.SelectedItem
            Dim dtrSel As DataRow = itmSeleccionado.oDato
            ' CInt rounds each corner to a whole number before it is stored in the Single fields.
            x1 = CInt(dtrSel("X1_UTM"))
            y1 = CInt(dtrSel("Y1_UTM"))
            x3 = CInt(dtrSel("X3_UTM"))
            y3 = CInt(dtrSel("Y3_UTM"))
            Dim rct As New clsGeoRectangulo(x1, y1, x3, y3)
            rct = rct.EscalaRectangulo(1.015)
            PintaEnGuia(rct, True)
            ' Always reports the literal "C_ACU" as the item name in data mode.
            RaiseEvent CambioEnCombo("C_ACU", dtrSel)
        End If
    End Sub

    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged, ComboBox_2.SelectedIndexChanged, ComboBox_3.SelectedIndexChanged
        Dim i As Integer
        Dim itmSeleccionado As vTipoDuploObjeto
        Dim dtrSel As DataRow
        Dim W As DataTable = Nothing
        Dim sTipo As String
        Dim cmb As ComboBox

        cmb = sender
        ' ComboBox_1 to ComboBox_3 give 1 to 3 here.
        i = funMisce.getIndex(cmb.Name)
        itmSeleccionado = cmb.SelectedItem

        sTipo = ""
        Select Case i
            Case 1 : W = W_ACU
            Case 2 : W = W_CUE
            Case 3 : W = W_MUNa
        End Select
        sTipo = aTipoCombo(i - 1)

        ' A missing column or a value that cannot be converted makes the handler clear the combo's
        ' selection.
        Try
            dtrSel = itmSeleccionado.oDato
            codigoAcu = dtrSel("IDE")
            ' Positions 1 and 2 hold the code and the name in all three queries, even though the
            ' column names differ. C_ACU is an Integer, so each code must convert to a number.
            C_ACU = dtrSel(1)
            nomAcu = dtrSel(2)

            x1 = CInt(dtrSel("X1_UTM"))
            y1 = CInt(dtrSel("Y1_UTM"))
            x3 = CInt(dtrSel("X3_UTM"))
            y3 = CInt(dtrSel("Y3_UTM"))
            sRistraXY = dtrSel("X_Y")
            ' COLOR goes into ideAcu, which CodigoBDA appends for basins.
            ideAcu = dtrSel("COLOR")
            Dim rct As New clsGeoRectangulo(x1, y1, x3, y3)
            rct = rct.EscalaRectangulo(1.015)
            PintaEnGuia(rct, True)

            RaiseEvent CambioEnCombo(sTipo, dtrSel)
        Catch ex As Exception
            cmb.SelectedIndex = -1
        End Try
        ' Accept is enabled only while the combo has a selection.
        Me.BAceptar_1.Enabled = (cmb.SelectedIndex >= 0)
        bModoManual = False
    End Sub

    Private Sub frmDirector_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        RaiseEvent QueMeEscondo()
        ' Raises QueMeEscondo on every close attempt, but the form only closes when bCerrarForm
        ' was set beforehand.
        e.Cancel = Not bCerrarForm
    End Sub

    ''' <summary>
    ''' Redraws the guide frame from the vista's current rectangle each time the form is activated.
    ''' </summary>
    Private Sub frmDirector_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Not _miVista Is Nothing Then
            PintaEnGuia(_miVista.GetRecuadroMapa(TipoRecuadroVista.Actual))
        End If
    End Sub

    Private Sub frmDirector_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim nHeigAlt As Integer, nHeigAncho As Integer
        Dim ocurr As Control

        ' Border and title sizes, added back later so the client area fits the map exactly.
        nHeigAlt = Me.Height - Me.ClientRectangle.Height
        nHeigAncho = Me.Width - Me.ClientRectangle.Width
        Mapcontrol1.Left = 0
        Mapcontrol1.Top = 0
        Mapcontrol1.Width = PictureBox2.Image.Width
        Mapcontrol1.Height = PictureBox2.Image.Height
        Mapcontrol1.setPicture(PictureBox2.Image, 656823, 787803, 4189902, 4310309, 1000)
        Mapcontrol1.MapaActivo = True
        ' From this point on, PintaEnGuia actually repaints the map.
        bMeMeto = True
        Label1.Left = 0
        Label1.Top = Mapcontrol1.Top + Mapcontrol1.Height
        Label1.Width = Mapcontrol1.Width
        Label1.TextAlign = ContentAlignment.MiddleCenter
        TabControl1.Left = 0
        TabControl1.Top = Label1.Top + Label1.Height
        TabControl1.Width = Mapcontrol1.Width - 4
        ComboBox_1.Left = 0
        ComboBox_2.Left = ComboBox_1.Left
        ComboBox_3.Left = ComboBox_1.Left
        ComboBox_1.Width = TabControl1.Width - 6
        ComboBox_2.Width = ComboBox_1.Width
        ComboBox_3.Width = ComboBox_1.Width
        Me.BAceptar_1.Enabled = False
        Me.panMofa.Visible = False
        ' ocurr ends up as the lowest visible block, and its bottom edge sets the form height.
        If bConBotones Then
            ocurr = Me.picAceptar

            picAceptar.Left = (Mapcontrol1.Width - picAceptar.Width) \ 2
            picAceptar.Top = TabControl1.Top + TabControl1.Height + 4
            picAceptar.Visible = True
            TabControl1.Visible = True
        Else
            If bConCombos Then
                ocurr = Me.TabControl1
                Me.picAceptar.Visible = False
                Me.TabControl1.Visible = True
            Else
                If bConDatos Then
                    ocurr = panMofa
                    panMofa.Visible = True
                    Me.picAceptar.Visible = False
                    Me.TabControl1.Visible = False
                Else
                    ocurr = Mapcontrol1
                    Me.picAceptar.Visible = False
                    Me.TabControl1.Visible = False
                End If
            End If
        End If
        Me.Text = "Mapa de situación"
        Me.Width = Mapcontrol1.Width + nHeigAncho
        If bConDatos Then
            ' In data mode, the height is stacked from the label's bottom plus the panel height,
            ' instead of using the panel's own Top.
            Me.Height = Label1.Top + Label1.Height + ocurr.Height + nHeigAlt
        Else
            Me.Height = ocurr.Top + ocurr.Height + nHeigAlt
        End If
        Me.Top = 0
        ' Puts the form in the top-right corner of the primary screen.
        Me.Left = Screen.PrimaryScreen.Bounds.Width - Me.Width

        ' Data is loaded only after the layout is done. Map-only mode loads nothing.
        If bConCombos Then
            cargaCombos()
        Else
            If bConDatos Then
                lblMofa.Text = sLabelDatos
                cargaCombo()
            End If
        End If
    End Sub

    ' Actualiza los sobrecargados, pues puede haberse movido en informes, etc.
    Private Sub frmDirector_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Overlays are refreshed before MeHeMovido is raised, so handlers see the updated state.
        If Not _miVista Is Nothing Then _miVista.RefrescaSobrecargas(False, True)
        RaiseEvent MeHeMovido()
    End Sub

    Private Sub frmDirector_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Not _miVista Is Nothing Then
            PintaEnGuia(_miVista.GetRecuadroMapa(TipoRecuadroVista.Actual))
        End If
    End Sub

    Private Sub frmDirector_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        If Not _miVista Is Nothing Then
            ' Skipped while minimized, when the form has no visible map to draw on.
            If Me.WindowState <> FormWindowState.Minimized Then
                PintaEnGuia(_miVista.GetRecuadroMapa(TipoRecuadroVista.Actual))
            End If
        End If
    End Sub
End Class
