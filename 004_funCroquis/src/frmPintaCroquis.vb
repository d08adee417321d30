' Shows one sketch of a project on a picture box inside a panel and lets the user redraw, zoom,
' save as image, print-preview or close it. Drawing is delegated to a clsPintaCroquis object that
' Load creates and binds to the picture box. The seven action buttons share one handler that picks
' the action from an index derived from the button's name. A user close does not dispose the form:
' FormClosing routes it through cerrarFormu, which hides the form, sets DialogResult and raises
' QueMeCierro, so the single shared instance can be shown again.
Imports funGDI.funRelleno
Imports funGene.clsGeoPosicion

Public Class frmPintaCroquis
    Inherits braraZo.ctlFormRelleno
#Region "Rutinas y funciones propias"
    Private Shared ChildInstance As frmPintaCroquis = Nothing
    Private miProyecto As clsProyectoCroquis
    Private eseCroquis As clsPozoCroquis = Nothing
    Private WithEvents miGrafico As clsPintaCroquis
    Private PageSettingsImagen As Printing.PageSettings
    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private bOtraVezNo As Boolean = False
    Private bHayCambios As Boolean
    Private sTexto As String
    Private elToolTip As ToolTip
    Public Event QueMeCierro()
    Private sIdioma As String = "es-ES"

    Public Property Croquis() As clsPozoCroquis
        Get
            Return eseCroquis
        End Get
        Set(ByVal value As clsPozoCroquis)
            eseCroquis = value
        End Set
    End Property

    Property Proyecto() As clsProyectoCroquis
        Set(ByVal value As clsProyectoCroquis)
            miProyecto = value
        End Set
        Get
            Return miProyecto
        End Get
    End Property


    Public Sub New(ByVal elProyecto As clsProyectoCroquis, ByVal elCroquis As clsPozoCroquis)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        miProyecto = elProyecto
        eseCroquis = elCroquis
    End Sub

    ''' <summary>
    ''' The arguments are used only when a new form is built, that is, on first use or after the
    ''' previous one was disposed. A live instance is brought to front unchanged, so callers must
    ''' set Croquis and Proyecto to switch sketches.
    ''' </summary>
    Public Shared Function Instance(ByVal elProyecto As clsProyectoCroquis, ByVal elCroquis As clsPozoCroquis) As frmPintaCroquis
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmPintaCroquis(elProyecto, elCroquis)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    ''' <summary>
    ''' Switches the UI thread's culture to sIdioma before reading the form title and tooltips from
    ''' the resources. It needs elToolTip to exist already, which is why Load creates it first. Any
    ''' failure is passed to idiomaError with the language that was tried.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Dim Recursos As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPintaCroquis))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = Recursos.GetString("titulo")
            elToolTip.SetToolTip(Me.btnAccion_1, Recursos.GetString("toolTip_btnAccion_1"))
            elToolTip.SetToolTip(Me.btnAccion_2, Recursos.GetString("toolTip_btnAccion_2"))
            elToolTip.SetToolTip(Me.btnAccion_3, Recursos.GetString("toolTip_btnAccion_3"))
            elToolTip.SetToolTip(Me.btnAccion_4, Recursos.GetString("toolTip_btnAccion_4"))
            elToolTip.SetToolTip(Me.btnAccion_5, Recursos.GetString("toolTip_btnAccion_5"))
            elToolTip.SetToolTip(Me.btnAccion_6, Recursos.GetString("toolTip_btnAccion_6"))
            elToolTip.SetToolTip(Me.btnAccion_7, Recursos.GetString("toolTip_btnAccion_7"))

        Catch
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub


    ''' <summary>
    ''' Both the OK button and a user close end here. The form is only hidden and the caller learns
    ''' of it through QueMeCierro.
    ''' </summary>
    Private Sub cerrarFormu(ByVal bAceptar As Boolean)
        Dim bMostrarOtraVezNo As Boolean = True

        bOtraVezNo = False
        ' This must be set before DialogResult, Hide and the event, so a close started by the caller
        ' is not cancelled again by FormClosing.
        bCerrarForm = True
        If bAceptar Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Me.Hide()
        RaiseEvent QueMeCierro()
    End Sub

    Public Function daButi() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Pushes the current project and sketch to the drawer before building the drawing. This
    ''' matters because the drawer received its own references in iniFormu, and the properties may
    ''' have changed since then.
    ''' </summary>
    Public Function dibujaCroquis() As Boolean
        miGrafico.Proyecto = miProyecto
        miGrafico.Croquis = eseCroquis

        Return miGrafico.creaDibujo()
    End Function

    ''' <summary>
    ''' Places the picture box at the panel origin with the panel's size, so zooming starts at 100%.
    ''' This must run before bMeMeto is set, because Resize needs miGrafico to exist.
    ''' </summary>
    Private Sub iniFormu()
        picMapa.Location = New Point(0, 0)
        picMapa.Size = panCen.Size

        miGrafico = New clsPintaCroquis(miProyecto, eseCroquis) With {.bConservarRelacionAnchoAlto = False, .factorAumentoDibujo = 2}
        miGrafico.Lienzo = picMapa

        bHayCambios = False
    End Sub

    ''' <summary>
    ''' miGrafico exists only after Load, so this is a no-op before then.
    ''' </summary>
    Public Sub limpiaControles()
        If Not miGrafico Is Nothing Then
            miGrafico.borraLienzo()
        End If
    End Sub

    Private Sub print_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)
        miGrafico.print_PrintPage(sender, e)
    End Sub

    Public Sub repintaCroquis()
        miGrafico.repintaCroquis()
    End Sub

#End Region

#Region "Rutinas de los Controles"
    Private Sub btnAccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccion_7.Click, btnAccion_6.Click, btnAccion_5.Click, btnAccion_4.Click, btnAccion_3.Click, btnAccion_2.Click, btnAccion_1.Click
        Dim elBoton As Button = CType(sender, Button)
        Dim nIndex As Integer = funGene.funMisce.getIndex((elBoton).Name)
        Dim fAumento As Single = 0.25

        ' Zoom uses a factor of 1.25 to enlarge and 0.75 to shrink. A 400x300 box becomes 500x375,
        ' or 300x225. CInt rounds the results, and each step scales the current size, not the
        ' original.
        Select Case nIndex
            Case 1
                cerrarFormu(True)
            Case 2
                ' Resets zoom by fitting the picture box back to the panel.
                picMapa.Location = New Point(0, 0)
                picMapa.Size = panCen.Size
                repintaCroquis()
            Case 3
                MessageBox.Show("En construcción")
            Case 4
                Dim lImagen As Image = miGrafico.generaImagen(True, 0)
                funGene.funMisce.grabaIma2BMP(lImagen)
            Case 5
                Dim pd As New Printing.PrintDocument()
                pd.DocumentName = APLI_CROQUIS_NOMBRE
                pd.PrinterSettings = funGene.clsSetupImpresion.PrinterSettings

                AddHandler pd.PrintPage, New Printing.PrintPageEventHandler(AddressOf print_PrintPage)

                ' The page settings chosen in the preview are kept only when the dialog returns
                ' OK. They are fed into the next preview, so the page setup carries over between
                ' previews while the form lives. On the first preview they are Nothing.
                Dim mdlgPreview As New braraZo.ctlVistaPrevia(PageSettingsImagen, False)
                mdlgPreview.Document = pd
                Dim DR As DialogResult = mdlgPreview.ShowDialog(Me)

                If DR = DialogResult.OK Then
                    PageSettingsImagen = mdlgPreview.miPageSettings
                End If
                ' Both the dialog and the print document are disposed after every preview.
                mdlgPreview.Dispose()
                pd.Dispose()
            Case 6
                picMapa.Height = CInt((1 + fAumento) * picMapa.Height)
                picMapa.Width = CInt((1 + fAumento) * picMapa.Width)
                repintaCroquis()
            Case 7
                picMapa.Height = CInt((1 - fAumento) * picMapa.Height)
                picMapa.Width = CInt((1 - fAumento) * picMapa.Width)
                repintaCroquis()
        End Select

    End Sub
#End Region

#Region "Rutinas del Formulario"
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes that did not start in cerrarFormu are cancelled after calling it. The form
        ' therefore stays alive and hidden, and the next close request passes because bCerrarForm
        ' is then set.
        If bOtraVezNo Then
            e.Cancel = True
        ElseIf Not bCerrarForm Then
            cerrarFormu(False)
            e.Cancel = True
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'activo el control de Tooptip For each control
        elToolTip = New ToolTip
        elToolTip.ToolTipIcon = ToolTipIcon.Info
        elToolTip.BackColor = Color.FromArgb(192, 255, 192)
        elToolTip.UseFading = True
        elToolTip.UseAnimation = True
        elToolTip.IsBalloon = True
        elToolTip.ShowAlways = True

        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        btnAccion_3.Visible = False

        ' Centres the form on the primary screen and changes only its location. For example, a
        ' 1920-pixel-wide screen and an 800-pixel-wide form give x = 560.
        Me.SetBounds((Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        iniFormu()
        ' From here on, Resize may repaint. Before this point miGrafico does not yet exist.
        bMeMeto = True

        daButi()
    End Sub

    ''' <summary>
    ''' The tooltip is created in code rather than by the designer, so the form releases it itself.
    ''' </summary>
    Private Sub frmPintaCroquis_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If elToolTip IsNot Nothing Then
            elToolTip.Dispose()
            elToolTip = Nothing
        End If
    End Sub

    Private Sub frmPintaCroquis_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Repainting is skipped while the form is minimized.
        If bMeMeto And Not Me.WindowState = FormWindowState.Minimized Then
            repintaCroquis()
        End If
    End Sub

#End Region

#Region "Rutinas de miGrafico"
    Private Sub miGrafico_actualizaLienzo(ByVal miRect As funGene.clsGeoRectangulo) Handles miGrafico.actualizaLienzo

    End Sub


    Private Sub miGrafico_refrescaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.refrescaLienzo

    End Sub

    Private Sub miGrafico_dibujaLienzo(ByVal bRedibujaVista As Boolean, ByVal bRedibujaEleGr As Boolean) Handles miGrafico.dibujaLienzo

    End Sub

    Private Sub miGrafico_dibujaResto(ByVal G As Graphics, ByVal nTipoSobrecarga As Byte) Handles miGrafico.dibujaResto

    End Sub
#End Region

End Class
