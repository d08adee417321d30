' A borderless magnifier window that floats over a host form's canvas (via IFormuConVista) so the
' user can pick a point. On load it centres itself on the canvas and computes the drag limits.
' Dragging picLupa with the left button moves the window within those limits and shows the host's
' information for the point under the cursor. Releasing over the picture raises PasoPunto. Closing
' the form hides it the first time instead of disposing it.
Imports funGene
Imports funGene.funMates
Imports funGene.funDeclara

Public Class frmSelPunto

    Private miFormu As funDeclara.IFormuConVista
    Private bmp, bmpZoom As Bitmap

    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private bOtraVezNo As Boolean = False
    Private bHayCambios As Boolean

    Private elToolTip As ToolTip

    Private bMuevePanta As Boolean
    Private nRatonX As Integer
    Private nRatonY As Integer
    ''' <summary>
    ''' Screen limits for the window's top-left corner, set in Load so the whole window stays over
    ''' the canvas.
    ''' </summary>
    Private nTopeXmin, nTopeXmax, nTopeYmin, nTopeYmax As Integer

    Private sIdioma As String = "es-ES"

    Public Event MeCierro()
    Public Event PasoPunto(ByVal pPunto As PointF)

    Private Sub Establecer_Idioma()

        Dim myResCh As System.Resources.ResourceManager

        Try
            elToolTip.SetToolTip(btnCerrar, funExtensiones.ToUpperFirst(APLI_GENE_ITEM_VOLVER))
            elToolTip.SetToolTip(btnConfig, funExtensiones.ToUpperFirst(APLI_GENE_ITEM_CONFIGURAR))

            myResCh = New System.Resources.ResourceManager(GetType(frmSelPunto))
            ' This switches the culture of the whole UI thread, not just this form, before the
            ' title is read from this form's resources; a bad culture name lands in idiomaError.
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)


            Text = myResCh.GetString("titulo")

        Catch
            idiomaError(sIdioma)
        End Try

    End Sub

    Public Sub New(ByVal elFormu As IFormuConVista)

        InitializeComponent()
        miFormu = elFormu

    End Sub

    Private Sub cargaImagen()

    End Sub

    Public Function DaButi() As Boolean

        DaButi = bHayCambios

    End Function

    Private Sub iniFormu()

        bHayCambios = False

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click

        bCerrarForm = True

        Me.Hide()

    End Sub

    Private Sub btnConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfig.Click

    End Sub

    ''' <summary>
    ''' The first close request is turned into a hide through btnCerrar_Click. That sets
    ''' bCerrarForm, so a later close request is no longer cancelled.
    ''' </summary>
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If bOtraVezNo Then
            e.Cancel = True
            Exit Sub
        End If

        If bCerrarForm = False Then
            btnCerrar_Click(btnCerrar, New System.EventArgs)
            e.Cancel = True
        End If

    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim pPos As Point

        ' The ToolTip must exist before Establecer_Idioma, which assigns tooltips to the buttons.
        elToolTip = New ToolTip

        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        pPos = miFormu.posicion
        ' Example: host at X=100, canvas 800 wide, form 200 wide gives X = 100 + (800-200)\2 =
        ' 400; the size arguments are ignored because only Location is specified.
        SetBounds(pPos.X + (miFormu.Vista.Lienzo.Width - Width) \ 2, pPos.Y + (miFormu.Vista.Lienzo.Height - Height) \ 2, 0, 0, BoundsSpecified.Location)
        TopMost = True

        nTopeXmin = pPos.X
        nTopeYmin = pPos.Y
        ' With the same numbers, nTopeXmax = 100 + 600 = 700, the rightmost left edge that still
        ' fits over the canvas.
        nTopeXmax = pPos.X + (miFormu.Vista.Lienzo.Width - Width)
        nTopeYmax = pPos.Y + (miFormu.Vista.Lienzo.Height - Height)

        iniFormu()

        bMeMeto = True
        DaButi()

    End Sub

    Private Sub picLupa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLupa.Click

    End Sub

    Private Sub picLupa_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLupa.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMuevePanta = True
            nRatonX = e.X
            nRatonY = e.Y
        End If

    End Sub

    Private Sub picLupa_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLupa.MouseMove

        Dim xr, yr, x, y As Integer
        Dim pPos As Point
        Dim sInfo As String

        If bMuevePanta Then

            ' The window moves by the cursor's offset from the press point, then is clamped to the
            ' limits. Example: Location.X 400, pressed at 10, now at 25 gives 415.
            x = fMax(nTopeXmin, fMin(Location.X + e.X - nRatonX, nTopeXmax))
            y = fMax(nTopeYmin, fMin(Location.Y + e.Y - nRatonY, nTopeYmax))

            Me.Location = New Point(x, y)

            pPos = miFormu.posicion()

            ' Converts the window position plus cursor offset into coordinates relative to the
            ' host's position before asking it for information.
            xr = x - pPos.X + e.X
            yr = y - pPos.Y + e.Y

            sInfo = miFormu.informacion(xr, yr)
            lblInfo.Text = sInfo

        End If

    End Sub

    Private Sub picLupa_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLupa.MouseUp

        Dim xm, ym As Integer
        Dim tamLupa As Size

        bMuevePanta = False

        tamLupa = picLupa.ClientSize

        'soltó en la cruz
        If InterAbierto(0, e.X, tamLupa.Width) And InterAbierto(0, e.Y, tamLupa.Height) Then
            ' Only releases inside the picture's client area report a point, given as the cursor
            ' offset added to the window's screen location.
            xm = e.X + Location.X
            ym = e.Y + Location.Y
            RaiseEvent PasoPunto(New Point(xm, ym))
        End If

    End Sub

End Class
