' Dialog that asks for a numeric coefficient. Each non-empty edit raises CoeficienteEscrito with
' the parsed value; OK stores it in coeficiente and closes with DialogResult.OK. On load the form
' sets its labels in the library's language, then makes itself translucent. Keystrokes are
' filtered through limitaTeclas before they reach the text box.
Imports funGene.funDeclara
Imports System.Threading
Imports funGene
Imports braraZo.braraZo

Public Class frmCoef
    Private bMuevePanta As Boolean
    Private nRatonX As Integer
    Private nRatonY As Integer
    Private nTopeW As Integer
    Private nTopeH As Integer

    ''' <summary>
    ''' Raised on every non-empty edit, so listeners see intermediate values while typing, before OK
    ''' is pressed.
    ''' </summary>
    Public Event CoeficienteEscrito(ByVal coef As Single)
    ''' <summary>
    ''' Written only by a successful OK click; callers should read it after the dialog returns OK.
    ''' </summary>
    Public coeficiente As Single

    Private Sub Establecer_Idioma()
        Try
            ' The leading ampersand makes the following letter the Alt access key.
            OK_Button.Text = "&" + APLI_GENE_ITEM_ACEPTAR
            Cancel_Button.Text = "&" + APLI_GENE_ITEM_CANCELAR

            Dim gestor As New System.Resources.ResourceManager(GetType(frmCoef))
            ' GetString reads CurrentUICulture, so the culture must be set before the lookup for
            ' rotulo0 to come out in the library's language.
            Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(funDeclara.IdiomaDeLaLibreria)
            Label1.Text = gestor.GetString("rotulo0")

        Catch
            funGene.funDeclara.idiomaError(funDeclara.IdiomaDeLaLibreria)
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If TextBox1.Text = "" Then
            Exit Sub
        End If
        ' CSng throws on text that is not a valid number, and that exception is not caught here.
        coeficiente = CSng(TextBox1.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmCoef_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Establecer_Idioma()
        Me.DoubleBuffered = True

        Me.BackColor = Color.GreenYellow
        ' Areas painted in the back colour become fully see-through, and Opacity halves the rest.
        Me.TransparencyKey = Me.BackColor
        Me.Opacity = 0.5

        ' Integer division: a 1920-wide screen and a 400-wide form give 1920 - 200 = 1720.
        nTopeW = Screen.PrimaryScreen.Bounds.Width - (Me.Width \ 2)
        nTopeH = Screen.PrimaryScreen.Bounds.Height - (Me.Height \ 2)
    End Sub

    Private Sub frmCoef_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
    End Sub

    Private Sub frmCoef_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
    End Sub

    Private Sub frmCoef_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos, "")
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' OK_Button (disabled as the form opens) is enabled only while the box holds a value; an
        ' emptied box raises nothing.
        OK_Button.Enabled = TextBox1.Text <> ""
        If TextBox1.Text = "" Then
            Exit Sub
        End If

        ' Same conversion as OK, so partial input that is not a number throws here.
        RaiseEvent CoeficienteEscrito(CSng(TextBox1.Text))
    End Sub
End Class
