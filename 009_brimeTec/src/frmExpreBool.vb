' Provides a modal dialog for typing and checking a Boolean expression over numbered terms from 1
' up to a given maximum. The constructor builds the list of allowed characters, KeyPress rejects
' any printable key not in it, and every text change after Load, or an Enter key, runs DaButi.
' DaButi validates the text through compruebaExpresBool, shows the result and enables OK only for
' a valid expression. The buttons set DialogResult and hide the form, and closing through the
' window frame acts as Cancel.
Imports funGene
Imports braraZo
Imports funGrafoMuni

Public Class frmExpreBool
    Inherits ctlFormRelleno

    Private numMax As Int32     ' Nº de ndtes de la expresión máximo, para no liarnos con cosas estilo 754(585)((745))


    Private sLista As String

    ''' <summary>
    ''' bMeMeto stays False until Load ends, so setting the text in the constructor does not trigger
    ''' validation; bCerrarForm marks that a button has already handled the closing.
    ''' </summary>
    Private bMeMeto, bCerrarForm As Boolean

    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        ' Asigna valores a los controles del formulario
        ' según el idioma actual
        Try

            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            ' The UI culture is set before GetString is called, so the title is looked up for
            ' sIdioma; any failure goes to idiomaError.
            Dim myResources As New System.Resources.ResourceManager(GetType(frmExpreBool))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = myResources.GetString("titulo")

        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub

    Public Sub New(ByVal Titulo As String, ByVal sTexto As String, ByVal nNum As Int32)
        ' Titulo, número máximo para el check, cadena inicial.

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        Me.Text = Titulo
        txtCadena.Text = sTexto
        numMax = nNum

        ' With nNum = 12 the list is "yo( )" followed by "123456789101112", so every digit from 0
        ' to 9 is allowed one key at a time, and multi-digit term numbers are typed digit by
        ' digit.
        sLista = "yo( )"
        For n As Int32 = 1 To nNum
            sLista &= n.ToString
        Next
        lblNota.Text = "Caracteres permitidos: " & sLista
    End Sub


    Public Function DaButi() As Boolean
        Dim bOk As Boolean = False

        bOk = compruebaExpresBool(txtCadena.Text, numMax)

        If bOk Then
            lblInfo.Text = "Expresión correcta"
            lblInfo.ForeColor = Color.Green
        Else
            lblInfo.Text = "Expresión incorrecta"
            lblInfo.ForeColor = Color.Red
        End If
        ' OK stays disabled while the expression is invalid, so the dialog cannot return OK with
        ' text that fails the check.
        BAceptar_1.Enabled = bOk
        Return bOk
    End Function

    Private Sub iniFormu()
    End Sub

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        ' Aceptar
        Dim bok As Boolean = True
        Dim miBoton As Button = sender
        Dim nIndice As Int32
        nIndice = getIndex(miBoton.Name)
        ' Index 1 is OK and needs a valid expression; any other button index returns Cancel.
        If nIndice = 1 Then
            bok = DaButi()
            If Not bok Then Exit Sub
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            ' A close from the window frame acts as a Cancel click, which sets DialogResult and
            ' bCerrarForm.
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        '---- Centra el formulario
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        bMeMeto = True

        iniFormu()
        DaButi()

    End Sub


    Private Sub txtCadena_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadena.KeyPress
        Dim nTecla As Int32 = AscW(e.KeyChar)
        ' Keys from code 32 up are rejected unless found in sLista; uppercase Y and O become
        ' lowercase first, and control keys other than Enter pass through unchanged.
        If nTecla >= 32 Then
            e.Handled = True
            If e.KeyChar = "Y" Then e.KeyChar = "y"c
            If e.KeyChar = "O" Then e.KeyChar = "o"c
            Dim car As Char
            For n As Int32 = 0 To sLista.Length - 1
                car = sLista(n)
                If e.KeyChar = car Then
                    e.Handled = False
                    Exit For
                End If
            Next
        Else
            If nTecla = 13 Then
                ' Intro
                e.Handled = True
                DaButi()
            End If
        End If
    End Sub

    Private Sub txtCadena_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCadena.LostFocus
    End Sub

    Private Sub txtCadena_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCadena.TextChanged
        If bMeMeto Then
            DaButi()
        End If
    End Sub

End Class
