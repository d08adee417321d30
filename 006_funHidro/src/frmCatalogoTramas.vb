' Shows a list of fill patterns as a grid of clickable tiles and reports which one the user
' picked. A single shared instance of the form is created on demand, and its Load handler sets up
' the tooltip, the localized texts and the tile grid, in that order. A single click moves a
' highlight frame behind the clicked tile. A double click or the OK button hides the form, sets
' DialogResult and raises QueMeCierro. The selected pattern is read afterwards through
' TramaSeleccionada.
Imports funGene.funMisce
Imports funGene.funDeclara
Imports funGDI.funRelleno

Public Class frmCatalogoTramas

    ''' <summary>
    ''' Holds the one shared form; it is rebuilt only when it is missing or disposed.
    ''' </summary>
    Private Shared ChildInstance As frmCatalogoTramas = Nothing

    Public Event QueMeCierro()

    ''' <summary>
    ''' nTramaActiva is 1-based, so a value of 0 or one above the list count makes the List indexer
    ''' throw.
    ''' </summary>
    Public ReadOnly Property TramaSeleccionada() As String
        Get
            Return miListaTramas(nTramaActiva - 1).Trama
        End Get
    End Property

    Private miListaTramas As List(Of funGDI.clsSimbolo)
    Private nTramaActiva As Integer
    Private misTramas() As PictureBox
    ''' <summary>
    ''' Tile size and gap in pixels; the layout maths in cargaTramas and misTramas_MouseClick both
    ''' rely on these values.
    ''' </summary>
    Private nAnchoTrama As Integer = 120
    Private nAltoTrama As Integer = 60
    Private nHueco As Integer = 4
    Private sRotuloTipoTrama As String

    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private bOtraVezNo As Boolean = False
    Private bHayCambios As Boolean
    Private sTexto As String
    Private elToolTip As ToolTip

    Sub New(ByVal listaTramas As List(Of funGDI.clsSimbolo), ByVal tramaActiva As Integer)

        InitializeComponent()

        miListaTramas = listaTramas
        nTramaActiva = tramaActiva

    End Sub


    ''' <summary>
    ''' When a live instance already exists, the listaTramas and tramaActiva arguments are ignored
    ''' and the old list and selection are kept.
    ''' </summary>
    Public Shared Function Instance(ByVal listaTramas As List(Of funGDI.clsSimbolo), ByVal tramaActiva As Integer) As frmCatalogoTramas
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmCatalogoTramas(listaTramas, tramaActiva)
        End If
        ChildInstance.BringToFront()
        Instance = ChildInstance
    End Function

    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            Dim resources As New System.Resources.ResourceManager(GetType(frmCatalogoTramas))
            ' The UI culture is set before the lookups because GetString without a culture
            ' argument reads CurrentUICulture; any failure goes to idiomaError.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)
            Me.Text = resources.GetString("titulo")
            sRotuloTipoTrama = resources.GetString("sRotuloTipoTrama")
        Catch
            Call idiomaError(sIdioma)
        End Try
    End Sub


    Private Sub cargaTramas()

        Dim i, cuantas, nLeft, nTop As Integer

        Dim nNumMaxColumnas As Integer = 6

        '... muestro en la ventana los objetos de la lista
        cuantas = miListaTramas.Count
        ' For an empty list this gives a zero-length array, so the loop below does nothing.
        ReDim misTramas(cuantas - 1)

        ' The loop runs backwards because removing a control shifts the indexes of the ones after
        ' it; only PictureBoxes are dropped, so controls of other types stay on panCen.
        For i = panCen.Controls.Count - 1 To 0 Step -1
            If TypeOf panCen.Controls(i) Is System.Windows.Forms.PictureBox Then panCen.Controls.Remove(panCen.Controls(i))
        Next


        '... creo las tramas y las pinto
        For i = 0 To cuantas - 1
            ' Tiles fill six columns with a 128 by 68 pixel step; for i = 7 this gives column 1
            ' and row 1, so Left = 4 + 128 = 132 and Top = 4 + 68 = 72.
            nLeft = nHueco + (nAnchoTrama + 2 * nHueco) * (i Mod nNumMaxColumnas)
            nTop = nHueco + (nAltoTrama + 2 * nHueco) * (i \ nNumMaxColumnas)

            misTramas(i) = New PictureBox With {.Left = nLeft, .Top = nTop, _
                                                .Width = nAnchoTrama, .Height = nAltoTrama}

            With misTramas(i)
                .BorderStyle = BorderStyle.FixedSingle
                .Name = "picTrama_" & (i + 1).ToString
                .Tag = miListaTramas(i)
                .BackColor = Color.White
            End With

            '
            ' pinto la trama
            ' 
            funTramas.pintaTrama(misTramas(i), miListaTramas(i).Trama)

            panCen.Controls.Add(misTramas(i))

            elToolTip.SetToolTip(misTramas(i), miListaTramas(i).sDescri)

            ' Each call builds new tiles, so each tile gets exactly one handler of each kind.
            AddHandler misTramas(i).MouseClick, AddressOf misTramas_MouseClick
            AddHandler misTramas(i).MouseDoubleClick, AddressOf misTramas_MouseDoubleClick

        Next


        With panRecuadro
            ' The frame is 4 pixels larger than a tile and sits behind it, so it shows as a
            ' 2-pixel border.
            .Size = New Size(nAnchoTrama + 4, nAltoTrama + 4)
            panRecuadro.SendToBack()

            ' The position uses the tile formula shifted by -2; for tile 8 the frame lands at 130,
            ' 70.
            i = nTramaActiva - 1
            nLeft = nHueco + (nAnchoTrama + 2 * nHueco) * (i Mod nNumMaxColumnas) - 2
            nTop = nHueco + (nAltoTrama + 2 * nHueco) * (i \ nNumMaxColumnas) - 2

            .Left = nLeft
            .Top = nTop
        End With


    End Sub

    Private Sub cerrarFormu(ByVal bAceptar As Boolean)

        Dim bCerrar As Boolean = True

        bOtraVezNo = False

        ' Once this flag is set, later FormClosing events are no longer cancelled.
        bCerrarForm = True
        If bAceptar Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' The form is only hidden, not closed, so its state survives for the next showing.
        Me.Hide()

        RaiseEvent QueMeCierro()

    End Sub

    Public Function daButi() As Boolean
        Return bHayCambios
    End Function

    Private Sub iniFormu()
        cargaTramas()

        bHayCambios = False
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim nIndex As Integer
        Dim miBoton As Button

        miBoton = CType(sender, Button)

        nIndex = getIndex(miBoton.Name)
        ' Only the button whose name yields index 1 counts as accept; any other button counts as
        ' cancel.
        cerrarFormu(nIndex = 1)

    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close by the user is turned into a cancel-style hide, so the form is not disposed.
        If bOtraVezNo Then
            e.Cancel = True
        ElseIf Not bCerrarForm Then
            Call cerrarFormu(False)
            e.Cancel = True
        End If

    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The tooltip must exist before iniFormu, because cargaTramas attaches a tip to every
        ' tile.
        elToolTip = New ToolTip

        elToolTip.ToolTipIcon = ToolTipIcon.Info
        elToolTip.BackColor = Color.FromArgb(192, 255, 192)
        elToolTip.UseFading = True
        elToolTip.UseAnimation = True
        elToolTip.IsBalloon = True
        elToolTip.ShowAlways = True
        elToolTip.AutoPopDelay = 5000
        elToolTip.InitialDelay = 100
        elToolTip.ReshowDelay = 500

        sIdioma = IdiomaDeLaLibreria

        Call Establecer_Idioma()
        elToolTip.ToolTipTitle = sRotuloTipoTrama


        ' Width is six tile steps plus a margin: 128 * 6 + 71 = 839 pixels.
        Me.Width = (nAnchoTrama + 2 * nHueco) * 6 + 71

        Me.Height = 550

        ' BoundsSpecified.Location centres the form on the primary screen and leaves its size
        ' unchanged.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                     (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                      0, 0, BoundsSpecified.Location)

        Call iniFormu()

        bMeMeto = True

        Call daButi()


    End Sub


    Private Sub misTramas_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim i As Integer
        Dim p As PictureBox

        p = DirectCast(sender, PictureBox)
        i = getIndex(p.Name)

        ' The double-clicked tile becomes the selection, and the form then closes as accepted.
        nTramaActiva = i

        cerrarFormu(True)
    End Sub

    Private Sub misTramas_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim nI, nNumMaxColumnas As Integer
        Dim nLeft, nTop As Integer
        Dim p As PictureBox

        p = DirectCast(sender, PictureBox)
        nI = getIndex(p.Name)

        nTramaActiva = nI

        nNumMaxColumnas = 6
        nI = nTramaActiva - 1

        ' This uses the same frame formula as cargaTramas, so both place the highlight
        ' identically.
        nLeft = nHueco + (nAnchoTrama + 2 * nHueco) * (nI Mod nNumMaxColumnas) - 2
        nTop = nHueco + (nAltoTrama + 2 * nHueco) * (nI \ nNumMaxColumnas) - 2

        panRecuadro.Left = nLeft
        panRecuadro.Top = nTop

    End Sub

End Class
