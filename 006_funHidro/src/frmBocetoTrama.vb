' Shows a pattern string and its drawing in a single-instance form, lets the user edit the string
' and redraw a preview, and closes through Accept or Cancel. Load sets the language, centres the
' form, draws the original pattern and fills the text box. Every close request goes through
' cerrarFormu, which checks daButi, may ask about unsaved changes, sets the flags that FormClosing
' reads, hides the form and raises QueMeCierro.
Option Strict On
Option Explicit On

Imports funGene.funDeclara
Imports funGene.funMisce

Public Class frmBocetoTrama

    Inherits braraZo.ctlFormRelleno

    Private laTramaOriginal As clsTrama
    Private bMeMeto As Boolean ' por si hay que descargar el formulario al inicio porque algo ha fallado
    ''' <summary>
    ''' Once true, FormClosing lets the close go ahead instead of sending it back to cerrarFormu.
    ''' </summary>
    Private bCerrarForm As Boolean = False ' bCerrarForm -> para cerrar de verdad el formu
    ''' <summary>
    ''' Set when Accept is refused or the prompt is cancelled. While it is set, FormClosing refuses
    ''' any close without calling cerrarFormu; the next cerrarFormu call clears it.
    ''' </summary>
    Private bOtraVezNo As Boolean = False

    Private bHayCambios As Boolean

    Private sTexto As String

    Private elToolTip As ToolTip

    Private Shared ChildInstance As frmBocetoTrama = Nothing
    Public Event QueMeCierro()
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' A live instance is reused as it is, so on later calls the tramaOriginal argument is ignored
    ''' until the form has been disposed.
    ''' </summary>
    Shared Function Instance(ByVal tramaOriginal As clsTrama) As frmBocetoTrama
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmBocetoTrama(tramaOriginal)
        End If
        ChildInstance.BringToFront()
        Instance = ChildInstance
    End Function

    Public Sub New(ByVal tramaOriginal As clsTrama)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        laTramaOriginal = tramaOriginal
    End Sub

    Private Sub Establecer_Idioma()
        Dim objResources As System.Resources.ResourceManager

        Try
            ' The leading "&" makes the first letter of the caption the button's keyboard
            ' accelerator.
            btnAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            elToolTip.SetToolTip(btnAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(btnAceptar_0, APLI_GENE_ITEM_CANCELAR)

            objResources = New System.Resources.ResourceManager(GetType(frmBocetoTrama))
            ' The UI culture of the whole thread is switched before GetString so the "titulo"
            ' lookup finds the resources for sIdioma; any failure here goes to idiomaError.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            Me.Text = objResources.GetString("titulo")
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub

    Private Sub cerrarFormu(ByVal bAceptar As Boolean)
        Dim bSalir As Boolean = True
        Dim vbS_N_C As DialogResult

        ' nota.Talcomo está montado, a btnAceptar_X siempre va a
        ' ser posible pulsarlo, es decir, no chequeo si bHayCambios = true
        ' 20080415

        bOtraVezNo = False

        If bAceptar Then

            ' Accept only closes when daButi returns true, which needs bHayCambios set; otherwise
            ' the form stays open.
            bSalir = daButi()
            If bSalir Then
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                bOtraVezNo = True
                Exit Sub
            End If
        Else

            If bHayCambios Then
                ' Yes runs the accept path, Cancel keeps the form open, and No falls through to
                ' close with DialogResult.Cancel.
                vbS_N_C = MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & _
                    APLI_GENE_AVISO80_1, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, _
                    MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                If vbS_N_C = vbYes Then
                    cerrarFormu(True)
                    Exit Sub
                End If
                If vbS_N_C = vbCancel Then
                    bOtraVezNo = True
                    Exit Sub
                End If
            End If

            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
        RaiseEvent QueMeCierro()

    End Sub

    Public Function daButi() As Boolean
        ' The Accept button is enabled exactly when bHayCambios is true, and the same value
        ' decides whether accepting may close.
        Dim bCorrecto As Boolean = bHayCambios
        btnAceptar_1.Enabled = bCorrecto

        daButi = bCorrecto
    End Function

    Private Sub dibuja(ByVal laTrama As clsTrama)
        Dim elBitmap As System.Drawing.Bitmap
        Dim elGr As Graphics

        elBitmap = New Bitmap(CInt(picTrama_1.Width), CInt(picTrama_1.Height))
        ' The old image is disposed only after the new bitmap is installed, so the picture box
        ' never points at a disposed image.
        Dim imgVieja As Image = picTrama_1.BackgroundImage
        picTrama_1.BackgroundImage = elBitmap
        If imgVieja IsNot Nothing Then imgVieja.Dispose()
        elGr = Graphics.FromImage(picTrama_1.BackgroundImage)

        dibuTrama(elGr, 0, 0, CInt(picTrama_1.Width), CInt(picTrama_1.Height), laTrama)
        elGr.Dispose()
    End Sub

    Private Sub iniFormu()
        Me.dibuja(laTramaOriginal)

        txtTrama_1.Text = laTramaOriginal.CadenaTrama

        bHayCambios = False
    End Sub

    Private Sub btnAccion_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccion_1.Click
        ' Builds a throwaway pattern with id 1 from the text box; laTramaOriginal is not touched.
        ' Text that is 12 characters or shorter leaves the new object empty, and that empty
        ' pattern is drawn.
        Me.dibuja(New clsTrama(1, txtTrama_1.Text))
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar_0.Click, btnAceptar_1.Click
        Dim elObjeto As Button
        Dim nBoton As Int32

        elObjeto = CType(sender, Button)
        ' An index of 1 means btnAceptar_1 (Accept); any other value takes the cancel path.
        nBoton = getIndex(elObjeto.Name)

        cerrarFormu(nBoton = 1)

    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If bOtraVezNo Then
            e.Cancel = True
        Else
            ' A close not started by cerrarFormu is cancelled here and sent through
            ' cerrarFormu(False), so the form is hidden and QueMeCierro raised rather than the
            ' form being closed directly.
            If Not bCerrarForm Then
                Call cerrarFormu(False)
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.elToolTip = New ToolTip

        Me.sIdioma = IdiomaDeLaLibreria

        Call Establecer_Idioma()

        ' Only X and Y are applied, so the zero width and height are ignored, and the form is
        ' centred on the primary screen.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)

        Call iniFormu()

        bMeMeto = True

        Call daButi()

    End Sub

End Class
