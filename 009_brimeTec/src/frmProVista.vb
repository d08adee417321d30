' A dialog that edits the clsVista given to its constructor: its name, its observations and a
' study rectangle typed into four coordinate boxes. On load it sets the captions for the language,
' centres itself on the primary screen, fills the boxes from the view and calls DaButi, which
' enables the accept button only when the name is filled and each maximum exceeds its minimum. The
' coordinate boxes are clamped to fixed ranges when they lose focus, and DaButi runs again after
' each change. Accept writes the boxes back into the view, while cancel, or closing the window,
' leaves the view untouched.
Imports funGene
Imports funGene.clsGeoRectangulo
Imports funGene.funExtensiones
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funGene.funMates
Imports funGene.funDeclara

Public Class frmProVista
    Private _miVista As clsVista
    Sub New(ByVal esaVista As clsVista)
        InitializeComponent()
        Me._miVista = esaVista
    End Sub

#Region "Declaraciones"
    Private bMeMeto As Boolean
#End Region

#Region "declaraciones"
    Private bCerrarForm As Boolean = False
#End Region

    Private elToolTip As ToolTip = Nothing

#Region "Subrutinas estandar de los formularios Mapa"
    Private Sub Establecer_Idioma()

        Try
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Me.elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            Me.elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim oRecurso As New System.Resources.ResourceManager(GetType(frmProVista))
            ' The UI culture is switched before the GetString calls, so the lookups use sIdioma's
            ' resources. The change applies to the whole current thread, not just this form.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(Me.sIdioma)

            Me.Text = APLI_GENE_AVISO12 & " " & Me._miVista.Nombre

            Me.lblRotulo_0.Text = oRecurso.GetString("rotu_0")
            Me.lblRotulo_1.Text = oRecurso.GetString("rotu_1")
            Me.grpMarco.Text = oRecurso.GetString("marco")
            Me.lblHuso.Text = oRecurso.GetString("lblHuso")
            Me.lblRotulo_2.Text = APLI_GENE_ITEM_DESCRIPCION
        Catch
            ' Any failure in this block, including a culture name that cannot be built, goes to
            ' idiomaError.
            idiomaError(Me.sIdioma)
        End Try

    End Sub

    Private sIdioma As String = "es-ES"

#End Region

#Region "Validación del Formulario"
    ''' <summary>
    ''' Besides returning the result, this sets BAceptar_1.Enabled, so every caller also refreshes
    ''' the button. The comparison is strict: xMin 500000 with xMax 500000 gives False.
    ''' </summary>
    Function DaButi() As Boolean
        Dim bHayQueContinuar As Boolean = False
        Dim ok As Boolean = False


        bHayQueContinuar = Not (txtDatos_0.Text = "")

        If bHayQueContinuar Then
            Dim xMax As Single = CSng(txtDatos_11.Text.ToNumber)
            Dim yMax As Single = CSng(txtDatos_12.Text.ToNumber)
            Dim xMin As Single = CSng(txtDatos_21.Text.ToNumber)
            Dim yMin As Single = CSng(txtDatos_22.Text.ToNumber)
            ok = xMax > xMin And yMax > yMin
            bHayQueContinuar = ok

        End If
        Me.BAceptar_1.Enabled = bHayQueContinuar
        DaButi = bHayQueContinuar
    End Function


    Private Sub iniFormu()
        Dim miRectangulo As clsGeoRectangulo = Me._miVista.RecuadroEstudio
        Me.txtDatos_0.Text = Me._miVista.Nombre

        Me.txtDatos_11.Text = miRectangulo.xMax.ToString
        Me.txtDatos_12.Text = miRectangulo.yMax.ToString
        Me.txtDatos_21.Text = miRectangulo.xMin.ToString
        Me.txtDatos_22.Text = miRectangulo.yMin.ToString

        Me.txtDatos_1.Text = Me._miVista.Observaciones

    End Sub

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim ab As Button = CType(sender, Button)
        Dim indice As Integer = getIndex(ab.Name)

        Dim ok As Boolean = True

        If indice = 1 Then

            ok = DaButi()
            ' Invalid data jumps past Hide, so the dialog stays open and the view is not modified.
            If Not ok Then GoTo salir

            Me._miVista.Nombre = Me.txtDatos_0.Text
            ' The arguments are passed in the order xMin, yMin, xMax, yMax, which is why boxes 21
            ' and 22 come before 11 and 12.
            Me._miVista.RecuadroEstudio = New clsGeoRectangulo(CSng(Me.txtDatos_21.Text.ToNumber), _
                                                               CSng(Me.txtDatos_22.Text.ToNumber), _
                                                               CSng(Me.txtDatos_11.Text.ToNumber), _
                                                               CSng(Me.txtDatos_12.Text.ToNumber))
            Me._miVista.Observaciones = Me.txtDatos_1.Text

            ' Setting the flag stops FormClosing from running this handler a second time.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Me.Hide()
salir:

    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            ' Closing the window any other way is routed through the click handler with the cancel
            ' button, so the view is left unchanged.
            Call Me.BAceptar_Click(Me.BAceptar_0, New EventArgs)
        End If
    End Sub


    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        elToolTip = New ToolTip

        sIdioma = IdiomaDeLaLibreria

        Me.Establecer_Idioma()

        ' The form is centred with integer division. A 1920-pixel screen and a 400-pixel form give
        ' x = 760. Only Location is applied, so the zero size arguments are ignored.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                  0, 0, System.Windows.Forms.BoundsSpecified.Location)

        Me.bMeMeto = True

        iniFormu()
        DaButi()


    End Sub
#End Region

#Region "Validación de las Cajas"

    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        DaButi()
    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_12.KeyPress, txtDatos_11.KeyPress, txtDatos_22.KeyPress, txtDatos_21.KeyPress
        ' The keystroke is passed to limitaTeclas with the decimal-number restriction.
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")

    End Sub

    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_12.LostFocus, txtDatos_11.LostFocus, txtDatos_22.LostFocus, txtDatos_21.LostFocus

        Dim at As TextBox = CType(sender, TextBox)
        Dim indice As Integer = getIndex(at.Name)
        Dim valor As Single
        If at.Text <> "" Then
            valor = CSng(at.Text.ToNumber)

            ' Boxes 11 and 21 hold x and boxes 12 and 22 hold y (see iniFormu), so an odd index
            ' picks the X range. If fMin and fMax return the smaller and the larger value, an x of
            ' 50 becomes 100000 and a y of 12000000 becomes 9999999.
            If indice Mod 2 = 1 Then
                'X.
                valor = fMax(100000, fMin(valor, 999999))
            Else
                'Y
                valor = fMax(1000000, fMin(valor, 9999999))
            End If
            ' The clamped value is written back before DaButi runs, so the validation checks the
            ' stored figure.
            at.Text = valor.ToString

        End If
        DaButi()
    End Sub


#End Region

End Class
