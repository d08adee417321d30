' Lets the user pick an aquifer from rows of a DataTable passed to the constructor and charts its
' piezometric series from an OleDb database next to a filtered copy of each one. The rows go into
' lstB_1 as paired objects, and LaLista gives back the rows whose items are checked. cmd_1 calls
' ejecutaDepuracion, which reads the first checked aquifer's series from the INFO table and builds
' a clsGrafico. That chart is shown in one owned frmGrafico window, which is reused across runs.
' The filter percentage nVarMax starts at 20 and is kept between 1 and 50 by the text box
' handlers.
Imports funHidro.funDeclara
Imports funTrasero
Imports funTrasero.clsSerieDatosTempo
Imports funTrasero.clsGrafico
Imports funGDI
Imports funGDI.funRelleno
Imports funGene
Imports funGene.funADO
Imports funGene.funMates
Imports funGene.funDeclara
Imports funGene.funCadenas
Imports funGene.funExtensiones
Imports funGene.funMisce
Imports funGene.funValidaTeclas

Public Class frmDepPiezometria

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Each row of miTabla must have an ACUIFERO column, which iniFormu uses as the list text, and
    ''' a C_ACU column, which ejecutaDepuracion uses as the aquifer code.
    ''' </summary>
    Public Sub New(ByVal elTitulo As String, ByVal miTabla As DataTable)

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        _titulo = elTitulo
        _miTabla = miTabla

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

#End Region

    Private _titulo As String = ""
    Private _miTabla As DataTable

    ''' <summary>
    ''' Kept between runs so a later run swaps the chart inside the same window, unless the user has
    ''' closed and disposed it.
    ''' </summary>
    Private WithEvents fGrafi As funTrasero.frmGrafico


    ''' <summary>
    ''' Percentage passed to depuraSeriePiezo and added to the filtered series name;
    ''' txtDatos_1_LostFocus rewrites it only when the text actually changed.
    ''' </summary>
    Private nVarMax As Integer
    ''' <summary>
    ''' Text of txtDatos_1 at focus time, compared on LostFocus to decide whether nVarMax must be
    ''' updated.
    ''' </summary>
    Private sTexto As String

    ''' <summary>
    ''' Set in Load before iniFormu; the focus handlers only record or apply text while it is true.
    ''' </summary>
    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False

    Private elToolTip As ToolTip

    Private sIdioma As String = "es-ES"

#Region " Traducción del formulario al idioma seleccionado "

    ''' <summary>
    ''' The UI culture is switched before rm.GetString so the resource lookup uses sIdioma; any
    ''' failure is passed to idiomaError. Load calls iniFormu afterwards, so _titulo then replaces
    ''' this title.
    ''' </summary>
    Private Sub Establecer_Idioma()

        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_CERRAR
            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_CERRAR)
            Dim rm As New Resources.ResourceManager(GetType(frmDepPiezometria))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            Me.Text = rm.GetString("titulo")
        Catch
            idiomaError(sIdioma)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Builds a new list on each call, holding the DataRow stored in oDato of every checked item in
    ''' checked order; an empty list means nothing is checked.
    ''' </summary>
    Public ReadOnly Property LaLista() As ArrayList
        Get
            Dim laListReal As New ArrayList

            For Each nn As Integer In Me.lstB_1.CheckedIndices
                Dim vv As vTipoDuploObjeto = Me.lstB_1.Items(nn)
                laListReal.Add(vv.oDato)
            Next
            Return laListReal
        End Get
    End Property

    ''' <summary>
    ''' Always returns True and leaves the close button enabled.
    ''' </summary>
    Public Function DaButi() As Boolean

        DaButi = True

        BAceptar_1.Enabled = DaButi

    End Function

    ''' <summary>
    ''' With nOpc = 1 it draws each series and its filtered copy. With any other value it groups
    ''' each series monthly and converts it to reserves, total or useful depending on bReserTotal.
    ''' When there are two or more reserve series it also adds a summed line.
    ''' </summary>
    Private Sub ejecutaDepuracion(ByVal nOpc As Integer, ByVal bReserTotal As Boolean)

        Const nnIntervalo As Integer = 1

        Dim listaReservas As New List(Of clsSerieDatosTempo)

        Dim cWaitCursor As System.Windows.Forms.Cursor = Cursor
        ' Every exit after this point closes the connection before returning, and the chart is
        ' shown only after it is closed.
        Dim odo As System.Data.OleDb.OleDbConnection = creaConexion(oArchiLlena.NombreCompleto, 0, "")
        If odo Is Nothing Then Exit Sub
        If LaLista.Count <= 0 Then odo.Close() : Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ' Only the first checked aquifer is charted, even if more are checked.
        Dim row As DataRow = LaLista.Item(0)
        Dim sCodi As String = row.Item("C_ACU").ToString
        Dim sAcui As String = row.Item("ACUIFERO").ToString

        ' Doubling apostrophes keeps a code such as O'X inside one SQL literal; ORDER BY ORDEN
        ' fixes the series order, and the first series seeds the chart.
        Dim sql As String = "SELECT * FROM INFO WHERE C_ACU = '" & sCodi.Replace("'", "''") & "' AND ORDEN > 0 ORDER BY ORDEN;"
        Dim listaSeries As List(Of clsSerieDatosTempo) = sacaSeriesTemp(odo, sql)
        If listaSeries.Count <= 0 Then
            odo.Close()
            Me.Cursor = cWaitCursor
            Exit Sub
        End If

        Dim sDeExpr As New funTrasero.clsGrafico(sAcui, listaSeries.Item(0))

        With sDeExpr

            .TituloGrafico.Texto = sAcui & " (" & sCodi & ")"

            If nOpc = 1 Then
                .RotuloVertical = ToUpperFirst(APLI_HIDRO_ITEM_PIEZOMETRIA) & " (" & APLI_HIDRO_UNIS_MSNM & ")"
            Else
                .RotuloVertical = "RESERVAS " & If(bReserTotal, "TOTALES", "ÚTILES") & " (hm³)"
            End If

            ' Choose is 1-based, so the +1 maps value 0 to an empty label, 1 to days, 2 to months,
            ' and 3 and 4 to years; for example, monthly data (2) picks index 3.
            .RotuloHorizontal = Choose(CInt(listaSeries.Item(0).TratamientoTemporal) + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString

            .EjeX.TipoDatos = OleDb.OleDbType.Date

        End With

        Dim TipoRepre As Tipo_Representacion
        Dim Color As Color

        If nOpc = 1 Then

            ' Each original series is drawn as lines. Its filtered copy is added as bars only when
            ' it exists and has good data, named for example "P1 (20 %)".
            For Each CBL As clsSerieDatosTempo In listaSeries

                TipoRepre = Tipo_Representacion.Lineas
                Color = colorAleatorio(False)

                sDeExpr.AddSerie(CBL, TipoRepre, Color, 3, True, 1)

                Dim Series = funSeries.depuraSeriePiezo(CBL, nVarMax)
                If Series IsNot Nothing Then
                    If Series.NumeroDatosBuenos > 0 Then

                        Series.Nombre = CBL.Nombre & " (" & nVarMax.ToString & " %)"
                        Series.Tag = CBL.Tag

                        TipoRepre = Tipo_Representacion.Barras
                        Color = colorAleatorio(False)
                        sDeExpr.AddSerie(Series, TipoRepre, Color, 3, True, 1)

                    End If
                End If

            Next

        Else

            listaReservas.Clear()

            ' Starting at Date.MaxValue, and at Date.MinValue for fechaMax, lets the first fMin
            ' and fMax calls simply take the first series' own dates.
            Dim fechaMin As Date = Date.MaxValue
            Dim fechaMax As Date

            TipoRepre = Tipo_Representacion.Barras

            For Each CBL As clsSerieDatosTempo In listaSeries

                ' Each series is grouped monthly over its whole span, and then cota2Reservas
                ' converts it to reserves using the same open connection.
                Dim Series = funSeries.agrupaSerie(CBL, CBL.FechaInicio, CBL.FechaFinal, Tratamiento_Temporal.Mensual, 1)
                If Series IsNot Nothing Then
                    If Series.NumeroDatosBuenos > 0 Then

                        Series.Nombre = CBL.Nombre & " (Mensual)"
                        Series.Tag = CBL.Tag

                        Dim Resers As clsSerieDatosTempo = cota2Reservas(Series, odo, bReserTotal)
                        If Resers IsNot Nothing Then

                            fechaMin = fMin(fechaMin, Resers.FechaInicio)
                            fechaMax = fMax(fechaMax, Resers.FechaFinal)

                            listaReservas.Add(Resers)

                            Color = colorAleatorio(False)
                            sDeExpr.AddSerie(Resers, TipoRepre, Color, 3, True, 1)

                        End If
                    End If
                End If

            Next

            ' A total is only worth drawing when there are at least two reserve series.
            If listaReservas.Count > 0 AndAlso listaReservas.Count <> 1 Then

                fechaMin = redondeaFecha(fechaMin, Tratamiento_Temporal.Mensual, True)
                fechaMax = redondeaFecha(fechaMax, Tratamiento_Temporal.Mensual, False)

                Dim listaTotales As New clsSerieDatosTempo

                With listaTotales
                    .TipoSerieTemporal = Tipo_Serie_Temporal.Otra
                    .TipoValor = 1
                    .TratamientoTemporal = Tratamiento_Temporal.Mensual
                    .Intervalo = 1
                    .Nombre = sCodi & " (TOTAL)"
                    .FechaInicio = fechaMin
                    .Unidades = "hm³"
                End With

                ' Walks month by month, adding each series' value at that date and skipping
                ' ValorNulo. If A is 10 and B is null the point is 10; if both are null no point
                ' is inserted.
                Dim fDesde As Date = fechaMin
                Do While fDesde <= fechaMax
                    Dim bHayValor As Boolean = False
                    Dim valTotal As Single = 0
                    For Each serr As clsSerieDatosTempo In listaReservas
                        Dim valValor As Single = serr.valorPorFecha(fDesde)
                        If valValor <> serr.ValorNulo Then
                            valTotal += valValor
                            bHayValor = True
                        End If
                    Next
                    If bHayValor Then listaTotales.insertarDatos(fDesde, valTotal)
                    ' The one-month step matches Intervalo = 1 and the monthly treatment set on
                    ' listaTotales.
                    fDesde = fDesde.AddMonths(nnIntervalo)
                Loop

                TipoRepre = Tipo_Representacion.Lineas
                Color = colorAleatorio(False)
                sDeExpr.AddSerie(listaTotales, TipoRepre, Color, 1, True, 1)

            End If

        End If

        odo.Close()

        ' Reuses the open chart window when there is one; otherwise frmGrafico.Instance creates
        ' one from sDeExpr.
        If fGrafi Is Nothing OrElse fGrafi.IsDisposed Then fGrafi = frmGrafico.Instance(Nothing, sDeExpr) Else fGrafi.ElGrafico = sDeExpr

        Me.Cursor = cWaitCursor

        ' As an owned form the chart stays above this form and is minimized and closed with it.
        Me.AddOwnedForm(fGrafi)
        fGrafi.Show()

        Me.Cursor = cWaitCursor

    End Sub

    ''' <summary>
    ''' Each list item pairs the row with its ACUIFERO text; if filling fails part way, the list is
    ''' emptied rather than left partial.
    ''' </summary>
    Private Sub iniFormu()

        Me.Text = _titulo
        lstB_1.SelectionMode = SelectionMode.One
        lstB_1.Items.Clear()

        Try
            For Each ff As DataRow In _miTabla.Rows
                lstB_1.Items.Add(New vTipoDuploObjeto(ff, ff.Item("ACUIFERO").ToString))
            Next
        Catch ex As Exception
            lstB_1.Items.Clear()
        End Try

        nVarMax = 20
        txtDatos_1.Text = nVarMax.ToString

    End Sub

#Region " Eventos "

    ''' <summary>
    ''' getIndex reads the suffix of the button name, so BAceptar_1 gives 1 and OK. The form is only
    ''' hidden, so the caller can still read LaLista.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
BAceptar_1.Click

        Dim Result As Boolean

        Dim oButi As Button = CType(sender, Button)
        Dim Index As Integer = getIndex(oButi.Name)

        Result = True
        Select Case Index
            Case 1
                Result = DaButi()
                If Not Result Then
                    Exit Sub
                Else
                    Me.DialogResult = DialogResult.OK
                End If
            Case Else
                Me.DialogResult = DialogResult.Cancel
        End Select
        bCerrarForm = True
        Me.Hide()

    End Sub

    ''' <summary>
    ''' The piezometric option ignores the second argument.
    ''' </summary>
    Private Sub cmd_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_1.Click
        ejecutaDepuracion(1, True)
    End Sub

    Private Sub frmDepPiezometria_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _
MyBase.FormClosing

        If bCerrarForm Then Exit Sub

    End Sub

    Private Sub frmDepPiezometria_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    MyBase.Load

        elToolTip = New ToolTip

        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Call Establecer_Idioma()

        ' BoundsSpecified.Location makes SetBounds ignore the zero width and height, so the form
        ' is only centred on the primary screen.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        bMeMeto = True

        iniFormu()
        Call DaButi()

    End Sub

    Private Sub txtDatos_1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtDatos_1.GotFocus

        With CType(sender, TextBox)
            .BackColor = oColorSelSi
            If bMeMeto Then
                sTexto = .Text
            End If
        End With

    End Sub

    Private Sub txtDatos_1_KeyPress(
ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
    txtDatos_1.KeyPress

        With CType(sender, TextBox)

            ' Printable keys (32 and up) are limited to digits; Enter is swallowed and sent on as
            ' Tab to move focus.
            Dim KeyAscii As Integer = AscW(e.KeyChar)
            Dim Index As Integer = getIndex(.Name)

            If KeyAscii >= 32 Then
                Select Case Index
                    Case 1
                        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
                End Select
            End If

            If KeyAscii = 13 Then
                e.Handled = True : SendKeys.Send("{TAB}")
            End If

        End With

    End Sub

    ''' <summary>
    ''' Clamps the value to 1..50 and formats it; for example 75 becomes 50 and 0 becomes 1. nVarMax
    ''' is then set with CInt only if the text differs from the text at focus time.
    ''' </summary>
    Private Sub txtDatos_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtDatos_1.LostFocus

        With CType(sender, TextBox)

            Dim Index As Integer = getIndex(.Name)

            Dim VarValu As Single = .Text.ToNumber
            Dim sTextAux As String

            sTextAux = fFormatoLimitado(fMax(1, fMin(VarValu, 50)), 5, True)
            .Text = sTextAux

            .BackColor = oColorSelNo
            If bMeMeto Then
                If sTexto <> .Text Then
                    nVarMax = CInt(.Text.ToNumber)
                End If
            End If

        End With

    End Sub

    Private Sub txtDatos_1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.TextChanged

    End Sub

#End Region

End Class
