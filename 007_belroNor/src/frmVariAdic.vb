' Dialog that edits four single-precision values supplied by the caller and returns them through
' misVariables. The constructor copies the caller's array, Load sets the language, centers the
' window, fills the boxes and only then sets bMeMeto. While it is set, each text box remembers its
' text on focus and, on losing focus with changed text, clamps the entry to that field's range and
' stores it into aVar. Both buttons set DialogResult and hide the form, and any other close is
' routed through the Cancel path.
Imports funGene.funDeclara
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funValidaTeclas

Imports System.ComponentModel
Imports funGDI.funRelleno
Imports System.Threading

Public Class frmVariAdic
    ''' <summary>
    ''' Stays False until Load has filled the boxes, so focus events during start-up neither record
    ''' nor write values.
    ''' </summary>
    Dim bMeMeto As Boolean
    ''' <summary>
    ''' Set by either button so FormClosing knows a result already exists.
    ''' </summary>
    Dim bCerrarForm As Boolean = False
    Dim elToolTip As ToolTip
    Dim aVar() As Single
    ''' <summary>
    ''' Text of the box at the moment it gained focus; LostFocus compares against it to skip
    ''' untouched boxes.
    ''' </summary>
    Dim sTexto As String
    Dim sIdioma As String = "es-ES"

#Region "Inicio Declaraciones Generales"
    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim oRes As New System.Resources.ResourceManager(GetType(frmVariAdic))
            ' The UI culture is switched before GetString so "titulo" resolves for sIdioma; an
            ' invalid culture name or missing resource ends in idiomaError.
            Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Text = oRes.GetString("titulo")

        Catch
            idiomaError(sIdioma)
        End Try

    End Sub

    Public ReadOnly Property misVariables() As Single()
        Get
            misVariables = aVar
        End Get
    End Property

    ''' <summary>
    ''' Only slots 1 to the upper bound are copied and slot 0 stays 0. iniFormu reads slots 1 to 4,
    ''' so the caller's array needs an upper bound of at least 4.
    ''' </summary>
    Public Sub New(ByVal Opcion As Int32, ByVal misVar() As Single)
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        Dim nVar As Int32
        Dim jVar As Int32

        jVar = misVar.GetUpperBound(0)
        ReDim aVar(jVar)

        For nVar = 1 To jVar
            aVar(nVar) = misVar(nVar)
        Next nVar

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    ''' <summary>
    ''' Bounds per field: 1 is 1 to 100, 2 is 0.0001 to 1 rounded to 5 decimals, 3 and 4 are 0 to
    ''' 10000, and other indices keep the text. For example, "250" in field 1 gives "100" and
    ''' "0.123456" in field 2 gives "0.12346". Empty text comes back unchanged.
    ''' </summary>
    Private Function controlValorCampo(ByVal nVari As Int32, ByVal sValor As String) As String
        Dim nValor As Single
        Dim sValFin As String
        Dim nV_fin As Single
        '--
        nValor = sValor.ToNumber

        sValFin = sValor

        If sValor = "" Then Return sValor

        Select Case nVari
            Case 1
                sValFin = (fMax(1, fMin(nValor, 100))).ToString
            Case 2
                sValFin = (Math.Round(fMax(0.0001, fMin(nValor, 1)), 5)).ToString
            Case 3
                sValFin = (fMax(0, fMin(nValor, 10000))).ToString
            Case 4
                sValFin = (fMax(0, fMin(nValor, 10000))).ToString
        End Select

        If sValFin = "" Then Return sValFin

        If IsNumeric(sValFin) Then
            nV_fin = sValFin.ToNumber
            ' When the bounded value is within 1e-6 of the parsed input, the input's own value is
            ' returned, so "0.5" in field 2 stays 0.5.
            If InterCerrado(nValor - 1.0E-06, nV_fin, nValor + 1.0E-06) Then
                sValFin = nValor.ToString
            End If

        End If

        Return sValFin
    End Function

    ''' <summary>
    ''' Performs no check yet, so Accept is always enabled and the early exit in BAceptar_Click is
    ''' not reached.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bTodoOK As Boolean = True

        BAceptar_1.Enabled = bTodoOK

        Return bTodoOK
    End Function

    Private Sub iniFormu()

        txtDatos_1.Text = (aVar(1)).ToString
        txtDatos_2.Text = (aVar(2)).ToString
        txtDatos_3.Text = (aVar(3)).ToString
        txtDatos_4.Text = (aVar(4)).ToString

    End Sub
#End Region

#Region "Control Botones Aceptar y Cancelar"
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim oBot As System.Windows.Forms.Button
        Dim Index As Int32
        Dim bTodoOK As Boolean

        oBot = DirectCast(sender, System.Windows.Forms.Button)
        ' Index 1 (BAceptar_1) is Accept, and any other index takes the Cancel branch.
        Index = getIndex(oBot.Name)
        bTodoOK = True

        If Index = 1 Then
            bTodoOK = DaButi()

            If Not (bTodoOK) Then GoTo Salir

            'valor de retorno si quieren capturarlo en el formulario que llame
            bCerrarForm = True
            DialogResult = Windows.Forms.DialogResult.OK

        Else
            'valor de retorno si quieren capturarlo en el formulario que llame
            bCerrarForm = True
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If


        ' Hiding keeps the instance alive so the caller can still read misVariables after the
        ' dialog returns.
        Hide()
        '--
Salir:
    End Sub

    Private Sub frmVariAdic_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close that did not come from a button, such as the title-bar box, is treated as
        ' Cancel.
        If bCerrarForm = False Then
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If
    End Sub
#End Region

#Region "Carga de datos de Inicio"
    Private Sub frmVariAdic_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        elToolTip = New ToolTip
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria

        Establecer_Idioma()

        'posicion centrada en la pantalla
        With Me
            ' Width and height of 0 are ignored because only Location is specified.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - .Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - .Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With

        iniFormu()

        bMeMeto = True

        DaButi()
    End Sub
#End Region

#Region "Validador de datos"

    Private Sub txtDatos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.GotFocus, txtDatos_2.GotFocus, txtDatos_3.GotFocus, txtDatos_4.GotFocus
        Dim elNumero As System.Windows.Forms.TextBox
        elNumero = DirectCast(sender, System.Windows.Forms.TextBox)
        If bMeMeto Then sTexto = elNumero.Text
        elNumero.BackColor = oColorSelSi
    End Sub

    Private Sub txtDatos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_1.KeyDown, txtDatos_2.KeyDown, txtDatos_3.KeyDown, txtDatos_4.KeyDown

    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_3.KeyPress, txtDatos_4.KeyPress
        Dim laCaja As System.Windows.Forms.TextBox
        Dim iTecla As Int32
        Dim Index As Int32
        '--
        laCaja = CType(sender, System.Windows.Forms.TextBox)
        Index = getIndex(laCaja.Name)
        iTecla = AscW(e.KeyChar)

        ' Control characters such as Backspace and Enter bypass limitaTeclas. Enter is turned into
        ' Tab, which moves focus and triggers LostFocus validation.
        If iTecla >= 32 Then
            e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
            '--
        End If


        If iTecla = 13 Then 'tecla INTRO
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus, txtDatos_2.LostFocus, txtDatos_3.LostFocus, txtDatos_4.LostFocus
        Dim elNumero As System.Windows.Forms.TextBox
        Dim Index As Int32
        elNumero = DirectCast(sender, System.Windows.Forms.TextBox)

        Index = getIndex(elNumero.Name)
        If bMeMeto Then
            ' Changed text is clamped, written back to the box and parsed into aVar at the box's
            ' index, while unchanged text leaves aVar untouched.
            If sTexto <> elNumero.Text Then
                elNumero.Text = controlValorCampo(Index, elNumero.Text)
                aVar(Index) = elNumero.Text.ToNumber
            End If
        End If
        elNumero.BackColor = oColorSelNo
    End Sub
#End Region

End Class
