' Dialog that lets the user pick one dependent series from a combo box, a checked set of other
' series from a list, and a from/to date range, then exposes those choices through read-only
' properties. The constructor takes the project, the ID of the series to preselect as dependent,
' and the series to pre-check. Load fills the controls from the project's series and date range.
' Control changes re-run DaButi, which enables the accept button only for a valid setup. The
' accept handler repeats those checks and also tests each series' own date span, then hides the
' form so the caller can read the properties.
Option Explicit On
Imports funGene

Public Class frmRegMult
    Inherits braraZo.ctlFormRelleno
    Dim bMeMeto As Boolean
    ''' <summary>
    ''' Set only just before Hide in BAceptar_Click. FormClosing reads it to tell a close made by
    ''' the buttons from any other close.
    ''' </summary>
    Dim bCerrarForm As Boolean = False 'sirve para despistar
    Dim _miProyecto As clsProyectoTrasero
    Dim _listaSerie As ArrayList
    Dim _misSeriesI As ArrayList
    ''' <summary>
    ''' Stays Nothing until the combo gets a selection, which Load makes only when the project has
    ''' series.
    ''' </summary>
    Dim _miSerieDep As clsSerieDatosTempo
    ''' <summary>
    ''' ID of the series to preselect as dependent, compared with each series' IDE during Load.
    ''' </summary>
    Dim nVar2 As Integer

#Region "Idioma"
    Dim sIdioma As String = "es-ES"
    ''' <summary>
    ''' Establece idiomas. Los que necesita en su mantenimiento este modulo
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" + APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" + APLI_GENE_ITEM_CANCELAR
            btnSel_1.Text = APLI_GENE_ITEM_SELEC_TODO
            btnSel_0.Text = APLI_GENE_ITEM_SELEC_NADA

            lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
            lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst

            Dim oResourceManager As New Resources.ResourceManager(GetType(frmRegMult))
            ' The thread's UI culture is switched before the GetString calls so they resolve
            ' resources for sIdioma. The change remains on the thread after this method returns.
            Threading.Thread.CurrentThread.CurrentUICulture = _
                New System.Globalization.CultureInfo(sIdioma)

            Me.Text = oResourceManager.GetString("titulo")
            Me.GroupBox1.Text = oResourceManager.GetString("periodo")
            Me.Label1.Text = oResourceManager.GetString("label1")
            Me.Label2.Text = oResourceManager.GetString("label2")

        Catch ex As Exception
            ' Any failure skips the remaining captions and goes to idiomaError.
            idiomaError(sIdioma)
        End Try
    End Sub
#End Region

#Region "Propiedades"
   
    ''' <summary>
    ''' Returns the raw picker value. The accept handler checks rounded copies but never writes them
    ''' back, so only LostFocus rounding reaches this value.
    ''' </summary>
    Public ReadOnly Property FechaIni() As Date
        Get
            Return DateTimePicker_1.Value
        End Get
    End Property

    Public ReadOnly Property FechaFin() As Date
        Get
            Return DateTimePicker_2.Value
        End Get
    End Property

    Public ReadOnly Property SerieDepen() As clsSerieDatosTempo
        Get
            Return _miSerieDep
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each call, holding the data object of every checked item in list order.
    ''' </summary>
    Public ReadOnly Property LaLista() As System.Collections.ArrayList
        Get
            Dim xx As New ArrayList
            Dim iIndex As Integer
            Dim ovTipoD_O As vTipoDuploObjeto
            For Each iIndex In ListBox1.CheckedIndices
                ovTipoD_O = ListBox1.Items(iIndex)
                xx.Add(ovTipoD_O.oDato)
            Next
            Return xx

        End Get
    End Property

    Public ReadOnly Property Observaciones() As String
        Get
            Dim xx As String = ""
            ' Needs _miSerieDep to be set, so it should be read only after the combo has a
            ' selection.
            xx &= Label2.Text + ": " + _miSerieDep.Nombre + "." + vbCrLf
            xx &= Label1.Text + ": "

            Dim iIndex As Integer
            Dim ovTipoD_O As vTipoDuploObjeto
            Dim objSerieD As clsSerieDatosTempo
            For Each iIndex In ListBox1.CheckedIndices
                ovTipoD_O = ListBox1.Items(iIndex)
                objSerieD = ovTipoD_O.oDato
                xx &= objSerieD.Nombre + ", "
            Next
            ' Drops the trailing separator: with checked series B and C, the tail "B, C, " becomes
            ' "B, C" and then "B, C.". With nothing checked, the two characters removed are the ":
            ' " after Label1.Text.
            iIndex = xx.Length
            xx = xx.Substring(0, iIndex - 2)
            xx &= "."
            Return xx.Trim
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Apart from InitializeComponent, this only stores the arguments. The controls are filled
    ''' later, in Load, from the list EnumeraSeries returns here.
    ''' </summary>
    Public Sub New(ByVal eseProyecto As clsProyectoTrasero, ByVal laSerieD As Integer, ByVal lasSeriesI As ArrayList)
        MyBase.New()
        InitializeComponent()
        _miProyecto = eseProyecto
        _listaSerie = _miProyecto.EnumeraSeries
        _misSeriesI = lasSeriesI
        nVar2 = laSerieD
    End Sub

    ''' <summary>
    ''' Si la configuracion es adecuada
    ''' </summary>
    ''' <returns>Verdadero o falso</returns>
    ''' <remarks></remarks>
    Function DaButi() As Boolean
        Dim bValeMin As Boolean = True

        ' All three conditions must hold: at least one checked series, a start strictly before the
        ' end, and a non-empty series list. The result sets the accept button's Enabled state and
        ' is also returned, so the accept handler reuses it.
        bValeMin = (ListBox1.CheckedIndices.Count > 0)
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then
            bValeMin = False
        End If
        If _listaSerie Is Nothing OrElse _listaSerie.Count <= 0 Then
            bValeMin = False
        End If
        BAceptar_1.Enabled = bValeMin
        Return bValeMin

    End Function

#Region "Eventos"

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                            Handles BAceptar_1.Click, BAceptar_0.Click

        Dim BTNaccion As Button = sender
        ' The index-1 branch is the accept path; BAceptar_1 carries the accept caption set in
        ' Establecer_Idioma.
        Dim nCualBoton As Integer = getIndex(BTNaccion.Name)
        Dim bVale_1 As Boolean = True 'de momento
        Dim d1, d2 As Date
        d1 = DateTimePicker_1.Value
        d2 = DateTimePicker_2.Value
        Dim ovTipoD_O As vTipoDuploObjeto
        Dim objSerieD As clsSerieDatosTempo
        Dim x As Integer

        If nCualBoton = 1 Then

            bVale_1 = DaButi()
            ' DaButi already fails in this case but shows no message, so the warning is raised
            ' here.
            If d1 >= d2 Then
                MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
                bVale_1 = False
            End If
            ' Start and end are rounded to the project's time treatment with opposite flags. The
            ' rounded copies are used only for the checks below.
            d1 = redondeaFecha(d1, _miProyecto.TratamientoTemporal, True)
            d2 = redondeaFecha(d2, _miProyecto.TratamientoTemporal, False)

            ' The range must lie inside the dependent series' span. It fails when it starts before
            ' the series' first date or ends after its last.
            If bVale_1 AndAlso (d1 < _miSerieDep.FechaInicio Or _miSerieDep.FechaFinal < d2) Then
                MsgBox(APLI_TRASERO_AVISO15 + "." + vbCrLf + APLI_TRASERO_AVISO66 + ".", MsgBoxStyle.Exclamation)
                bVale_1 = False
            End If

            ' err 3.0.9.6 aqui se ha despistado con  algo. y eso que lo suyo seria controlar esto y evitar tener que haber hecho un chequeo
            ' previo.... pero subsanamos en este momento el defecto y eso es lo importante
            If bVale_1 Then
                ' Each checked series gets the same span test. The first one that fails is named
                ' in the message and stops the loop.
                For Each x In ListBox1.CheckedIndices
                    ovTipoD_O = ListBox1.Items(x)
                    objSerieD = ovTipoD_O.oDato
                    If d1 < objSerieD.FechaInicio Or objSerieD.FechaFinal < d2 Then
                        MsgBox(APLI_TRASERO_AVISO27_1 + " " + objSerieD.Nombre + " " + APLI_TRASERO_AVISO67_2 + _
                               "." + vbCrLf + APLI_TRASERO_AVISO66 + ".", MsgBoxStyle.Exclamation)
                        bVale_1 = False
                        Exit For
                    End If
                Next
            End If

            ' On failure the form stays shown and bCerrarForm stays False.
            If Not bVale_1 Then
                Exit Sub
            End If
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
        ' Set before hiding so that a later FormClosing does not run the cancel path again.
        bCerrarForm = True
        Me.Hide()

    End Sub

    Private Sub btnSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
             Handles btnSel_1.Click, btnSel_0.Click

        Dim BTNaccion As Button = sender
        Dim nCualBoton As Integer = getIndex(BTNaccion.Name)
        Dim nValor As CheckState
        If nCualBoton = 1 Then
            nValor = CheckState.Checked
        Else
            nValor = CheckState.Unchecked
        End If
        Dim x As Integer
        ' Applies the state chosen by the button to every item, then re-validates.
        For x = 0 To ListBox1.Items.Count - 1
            ListBox1.SetItemCheckState(x, nValor)
        Next
        DaButi()
    End Sub

    Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged
        Dim ovTipoD_O As vTipoDuploObjeto = ComboBox_2.SelectedItem
        ' Takes clonaClase of the chosen item's series as the dependent series. Both pickers then
        ' move to its span, passed through fMin with MaxDate and fMax with MinDate before being
        ' assigned.
        _miSerieDep = CType(CType(ovTipoD_O.oDato, clsSerieDatosTempo).clonaClase, clsSerieDatosTempo)
        Me.DateTimePicker_1.Value = fMax(Me.DateTimePicker_1.MinDate, fMin(_miSerieDep.FechaInicio, Me.DateTimePicker_1.MaxDate))
        Me.DateTimePicker_2.Value = fMax(Me.DateTimePicker_2.MinDate, fMin(_miSerieDep.FechaFinal, Me.DateTimePicker_2.MaxDate))
    End Sub

    Private Sub frmRegMult_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' establecer los idiomas
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

       'Centrar en la pantalla (primary screen)
        With Me
            ' Only X and Y are applied, so the zero width and height are ignored.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                       (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                        0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        End With

        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        ' The range is set before Value because a DateTimePicker rejects a Value outside
        ' MinDate..MaxDate.
        DateTimePicker_1.MinDate = _miProyecto.FechaInicio
        DateTimePicker_1.MaxDate = _miProyecto.FechaFinal
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
        DateTimePicker_2.MinDate = _miProyecto.FechaInicio
        DateTimePicker_2.MaxDate = _miProyecto.FechaFinal

        DateTimePicker_1.Value = _miProyecto.FechaInicio
        DateTimePicker_2.Value = _miProyecto.FechaFinal

        If _listaSerie IsNot Nothing AndAlso _listaSerie.Count > 0 Then
            ListBox1.Items.Clear()
            ComboBox_2.Items.Clear()
            Dim objSerieD As clsSerieDatosTempo
            Dim bIndex As Integer = 0
            Dim nindexFijo As Integer = 0
            Dim bActivo As Boolean
            Dim objSerieInicial As clsSerieDatosTempo
            For Each objSerieD In _listaSerie
                bActivo = False
                For Each objSerieInicial In _misSeriesI
                    ' Pre-checking compares object references, so the initial list must hold the
                    ' same objects that EnumeraSeries returned.
                    If objSerieD Is objSerieInicial Then
                        bActivo = True
                        Exit For
                    End If
                Next
                ListBox1.Items.Add(New vTipoDuploObjeto(objSerieD, objSerieD.Nombre), bActivo)

                ' If no series matches the ID, nindexFijo stays 0 and the first series becomes the
                ' dependent one.
                If objSerieD.IDE = nVar2 Then
                    nindexFijo = bIndex
                End If
                ComboBox_2.Items.Add(New vTipoDuploObjeto(objSerieD, objSerieD.Nombre))
                bIndex += 1
            Next
            ' Setting the index raises SelectedIndexChanged, which fills _miSerieDep and the
            ' picker dates. It must therefore come after the picker ranges are set above.
            ComboBox_2.SelectedIndex = nindexFijo
        End If
        ' Also runs when there are no series, which leaves accept disabled.
        DaButi()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        DaButi()
    End Sub

    Private Sub ListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListBox1.ItemCheck
        ' CheckedIndices is updated only after ItemCheck returns, so the check is deferred.
        Me.BeginInvoke(New MethodInvoker(AddressOf ComprobarMarcas))
    End Sub

    ''' <summary>
    ''' Parameterless wrapper so DaButi can be queued through MethodInvoker.
    ''' </summary>
    Private Sub ComprobarMarcas()
        DaButi()
    End Sub

    Private Sub DateTimePicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.ValueChanged, DateTimePicker_2.ValueChanged
        DaButi()
    End Sub

    Private Sub DateTimePicker_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        Dim DTPO As DateTimePicker = sender
        Dim nindex As Integer = getIndex(DTPO.Name)
        Dim oFeCha As Date = DTPO.Value

        ' Picker 1 is rounded as a start and the other as an end, matching the flags used on
        ' accept.
        DTPO.Value = redondeaFecha(oFeCha, _miProyecto.TratamientoTemporal, (nindex = 1))
        DaButi()
    End Sub


    Private Sub frmRegMult_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'truco para que se vaya por la tangente
        If Not bCerrarForm Then
            ' A close not made by the buttons is routed through the button handler with BAceptar_0
            ' as sender. This takes the same path as a click on that button.
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If
    End Sub
#End Region


End Class
