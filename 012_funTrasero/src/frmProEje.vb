' Edits an axis object in a dialog. Load clones the axis title and data-label text objects and
' copies the scale type, fixed flag and zoom range into private fields. It then shows date pickers
' for a temporal axis or numeric text boxes otherwise. Control events change only these copies and
' fields, and DaButi re-checks the range after each change to enable or disable accept. Accept
' writes everything back to the axis, converting dates to day counts. Cancel or closing the window
' leaves the axis as it was, and bCerrarForm stops FormClosing from running the cancel path after
' a button has already closed the form.
Imports funGene

Public Class frmProEje
    Inherits braraZo.ctlFormRelleno

    ''' <summary>
    ''' Fills the captions from the library's language strings; any failure is passed to idiomaError
    ''' with sIdioma, so Load sets sIdioma from IdiomaDeLaLibreria before calling this.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            GroupBox1.Text = ToUpperFirst(APLI_TRASERO_ITEM_RANGO)
            chkDatos_1.Text = APLI_TRASERO_ROTU_FIJAR_EXT
            lblFecha_1.Text = APLI_TRASERO_ITEM_MINIMO
            lblFecha_2.Text = APLI_TRASERO_ITEM_MAXIMO
            lblRotulo_1.Text = ToUpperFirst(APLI_GENE_ITEM_FUENTE)
            GroupBox2.Text = APLI_TRASERO_ROTU_TIPOREPRE
            optTipoDat_1.Text = APLI_TRASERO_ROTU_ESCALA_LOG
            optTipoDat_2.Text = APLI_TRASERO_ROTU_ESCALA_ARI
            GroupBox3.Text = APLI_TRASERO_ROTU_DELEJE
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' The axis given to the constructor; its properties are changed only in the accept branch of
    ''' BAceptar_Click.
    ''' </summary>
    Private _miEje As clsEje
    Public ReadOnly Property MiEje() As clsEje
        Get
            Return _miEje
        End Get
    End Property

    Public Sub New(ByVal miEje As clsEje)

        InitializeComponent()
        _miEje = miEje
    End Sub

    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set by the button handler before DialogResult is assigned; FormClosing reads it to tell a
    ''' button close from a window close.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private elToolTip1 As braraZo.clsToolTipEx
    Private elToolTip2 As braraZo.clsToolTipEx
    ''' <summary>
    ''' Working clones of the axis title and data labels, so font and text edits reach the axis only
    ''' when accept assigns them back.
    ''' </summary>
    Private oRotulo As funGDI.clsTexto
    Private oRotuloDatos As funGDI.clsTexto
    Private bLoga As Boolean
    Private bFija As Boolean
    ''' <summary>
    ''' Working zoom range: for a temporal axis it holds day counts, otherwise the text box values
    ''' clamped to plus or minus 10,000,000.
    ''' </summary>
    Private nValMin, nValMax As Single
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Mirrors the title font and colour into txtDatos_0 and its tooltip; the tooltip size is
    ''' rounded by CInt, so a 11.25 point font shows as "11".
    ''' </summary>
    Private Sub cambiaFuente1()
        txtDatos_0.Font = oRotulo.Font
        txtDatos_0.ForeColor = oRotulo.ColorFont
        elToolTip1.Fuente = oRotulo.Font
        elToolTip1.SetToolTip(txtDatos_0, oRotulo.Font.Name & " " & CInt(oRotulo.Font.Size).ToString)
    End Sub
    Private Sub cambiaFuente2()
        ' Keeps the label's size so the button fits, while showing the chosen family, style and
        ' colour.
        cmdBuscar_1.Font = New Font(oRotuloDatos.Font.Name, lblRotulo_1.Font.Size, oRotuloDatos.Font.Style)
        cmdBuscar_1.ForeColor = oRotuloDatos.ColorFont
        cmdBuscar_1.Text = oRotuloDatos.Font.Name
        elToolTip2.Fuente = oRotuloDatos.Font
        elToolTip2.SetToolTip(cmdBuscar_1, oRotuloDatos.Font.Name & " " & CInt(oRotuloDatos.Font.Size).ToString)
    End Sub

    ''' <summary>
    ''' Valid only when the first date is strictly before the second and nValMin is strictly below
    ''' nValMax; both checks run for every axis, so nValMin 5 and nValMax 5 disable accept.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bCorrecto As Boolean = True
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then bCorrecto = False
        If nValMin >= nValMax Then bCorrecto = False
        BAceptar_1.Enabled = bCorrecto
        Return bCorrecto
    End Function

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim oBut As Button = CType(sender, Button)
        Dim nIndex As Integer = getIndex(oBut.Name)
        Dim bCorrecto As Boolean = True
        Dim d1 As Date = DateTimePicker_1.Value, d2 As Date = DateTimePicker_2.Value
        If nIndex = 1 Then
            ' Only a bad date range shows a warning; a bad numeric range just leaves without
            ' saving.
            If d1 >= d2 Then
                MsgBox(APLI_TRASERO_AVISO102)
                bCorrecto = False
            End If
            ' The start date is rounded with True and the end with False, matching the flags the
            ' pickers' LostFocus handler uses for index 1 and the other picker.
            If _miEje.SoyTemporal Then
                d1 = redondeaFecha(d1, formatoFecha2Trata(_miEje.FormatoDatos), True)
                d2 = redondeaFecha(d2, formatoFecha2Trata(_miEje.FormatoDatos), False)
            End If
            If nValMin >= nValMax Then bCorrecto = False
            If Not bCorrecto Then Exit Sub
            ' For a temporal axis the numeric range is replaced by the rounded dates' day counts,
            ' so ZoomMin and ZoomMax are stored in days.
            If _miEje.SoyTemporal Then
                nValMin = d1.ToTotalDays
                nValMax = d2.ToTotalDays
            End If

            _miEje.TituloEje = oRotulo
            _miEje.EscalaLogaritmica = bLoga
            _miEje.EscalaFija = bFija
            _miEje.ZoomMin = nValMin
            _miEje.ZoomMax = nValMax
            ' TopeZoom is cleared on every accept.
            _miEje.TopeZoom = False
            _miEje.RotulosDatos = oRotuloDatos
            ' Set before DialogResult so FormClosing does not run the cancel path a second time.
            bCerrarForm = True
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
    End Sub

    Private Sub chkDatos_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_0.CheckedChanged
        oRotulo.Visible = chkDatos_0.Checked
    End Sub

    Private Sub chkDatos_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_1.CheckedChanged
        bFija = chkDatos_1.Checked
    End Sub

    Private Sub cmdBuscar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        Dim fuente1 As New FontDialog
        fuente1.Font = oRotulo.Font
        fuente1.Color = oRotulo.ColorFont
        fuente1.ShowColor = True
        Dim result As DialogResult = fuente1.ShowDialog
        If result = Windows.Forms.DialogResult.OK Then
            oRotulo.Font = fuente1.Font
            oRotulo.ColorFont = fuente1.Color
            cambiaFuente1()
        End If
    End Sub

    Private Sub cmdBuscar_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_1.Click
        Dim fuente1 As New FontDialog
        fuente1.Font = oRotuloDatos.Font
        fuente1.Color = oRotuloDatos.ColorFont
        fuente1.ShowColor = True
        fuente1.AllowSimulations = True
        Dim result As DialogResult = fuente1.ShowDialog
        If result = Windows.Forms.DialogResult.OK Then
            oRotuloDatos.Font = fuente1.Font
            oRotuloDatos.ColorFont = fuente1.Color
            cambiaFuente2()
        End If
    End Sub

    Private Sub DateTimePicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_2.LostFocus, DateTimePicker_1.LostFocus
        Dim oDTP As DateTimePicker = CType(sender, DateTimePicker)
        Dim nIndex As Integer = getIndex(oDTP.Name)
        Dim val As Date = oDTP.Value
        ' Index 1 is the start picker and is rounded with True; assigning Value can also raise
        ' ValueChanged, which runs DaButi again.
        oDTP.Value = redondeaFecha(val, formatoFecha2Trata(_miEje.FormatoDatos), nIndex = 1)
        DaButi()
    End Sub

    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker_2.ValueChanged, DateTimePicker_1.ValueChanged
        DaButi()
    End Sub

    Private Sub frmProEje_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A window close that no button started is sent through the handler with the cancel button
        ' as sender, which sets bCerrarForm and returns Cancel.
        If Not bCerrarForm Then BAceptar_Click(BAceptar_0, New System.EventArgs)
    End Sub

    Private Sub frmProEje_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        elToolTip1 = New braraZo.clsToolTipEx
        elToolTip1.BackColor = Color.FromArgb(192, 192, 192, 255)
        elToolTip2 = New braraZo.clsToolTipEx
        elToolTip2.BackColor = Color.FromArgb(192, 192, 192, 255)
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()
        ' Centres the form on the primary screen; with BoundsSpecified.Location the zero width and
        ' height are ignored.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        ' The text boxes sit where the pickers are, and only one pair is made visible below.
        txtDatos_1.Location = DateTimePicker_1.Location
        txtDatos_2.Location = DateTimePicker_2.Location
        Me.Text = _miEje.Nombre
        oRotulo = _miEje.TituloEje.clonaClase
        cambiaFuente1()
        txtDatos_0.Text = oRotulo.Texto
        chkDatos_0.Checked = oRotulo.Visible

        oRotuloDatos = _miEje.RotulosDatos.clonaClase
        cambiaFuente2()

        Dim bItem As Boolean
        bItem = _miEje.SoyTemporal
        optTipoDat_1.Enabled = Not bItem
        ' A temporal axis cannot be logarithmic: the option is disabled and bLoga is forced False,
        ' so accept stores False even if the axis had True.
        bLoga = _miEje.EscalaLogaritmica And Not bItem
        If bLoga Then optTipoDat_1.Checked = True Else optTipoDat_2.Checked = True

        bFija = _miEje.EscalaFija
        chkDatos_1.Checked = bFija
        DateTimePicker_1.Visible = bItem
        DateTimePicker_2.Visible = bItem
        txtDatos_1.Visible = Not bItem
        txtDatos_2.Visible = Not bItem
        nValMin = _miEje.ZoomMin
        nValMax = _miEje.ZoomMax
        If bItem Then
            DateTimePicker_1.Format = DateTimePickerFormat.Custom
            DateTimePicker_1.CustomFormat = _miEje.FormatoDatos
            DateTimePicker_2.Format = DateTimePickerFormat.Custom
            DateTimePicker_2.CustomFormat = _miEje.FormatoDatos
            ' CLng drops the fractional part of the stored day count before it becomes a date.
            DateTimePicker_1.Value = FromTotalDays(CLng(nValMin))
            DateTimePicker_2.Value = FromTotalDays(CLng(nValMax))
        Else
            txtDatos_1.Text = nValMin.ToString
            txtDatos_2.Text = nValMax.ToString
        End If
        DaButi()
    End Sub

    Private Sub optTipoDat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoDat_1.CheckedChanged, optTipoDat_2.CheckedChanged
        Dim verTipo As RadioButton = CType(sender, RadioButton)
        Dim nIndex As Integer = getIndex(verTipo.Name)
        ' Option index 1 stands for the logarithmic scale.
        bLoga = (nIndex = 1)
    End Sub

    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        ' The title text is copied to the working clone only when the box loses focus.
        oRotulo.Texto = txtDatos_0.Text
    End Sub

    Private Sub txtDatos_1_2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress
        ' Limits typing to digits, a decimal separator and the minus sign.
        e = limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos, "")
    End Sub

    Private Sub txtDatos_1_2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus, txtDatos_2.LostFocus
        Dim oTxt As TextBox = CType(sender, TextBox)
        Dim nIndex As Integer = getIndex(oTxt.Name)
        ' Example: typing 25000000 gives 10000000 after the clamp, which is written back to the
        ' box; index 1 sets the minimum and any other index sets the maximum.
        Dim valor As Single = ToNumber(oTxt.Text)
        valor = fMax(-10000000.0F, fMin(valor, 10000000.0F))
        oTxt.Text = valor
        If nIndex = 1 Then nValMin = valor Else nValMax = valor
        DaButi()
    End Sub

End Class
