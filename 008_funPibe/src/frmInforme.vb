' Report dialog that receives a pumping test, its interpretation, two images and page options
' through the constructor, then prints one of three report pages on request. On load it sets the
' localised texts, centres itself on the primary screen and enables the page 2 and page 3 panels
' and buttons according to the data available. Closing by the window frame is routed through
' BAceptar_Click, so DialogResult is set as if the button had been pressed.
Imports braraZo
Imports funGene.funDeclara
Imports funGene.funMisce

Public Class frmInforme
    Inherits ctlFormRelleno

    Private _nOpc As Byte
    Private _oDirDatos As funGene.clsArchivo
    Private _eseEnsayo As clsEnsayoBombeo
    Private _esaInterpreta As clsInterpreta
    Private _miImagen_1 As Image
    Private _miImagen_2 As Image
    Private _nLapso As Integer
    Private _bTodos As Boolean
    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False

    Private elToolTip As New ToolTip
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' The thread's UI culture is switched to sIdioma before the strings are read, so
    ''' ResourceManager returns that language; the change stays on the thread after the form closes.
    ''' Any failure is reported through idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()

        Try

            BAceptar_0.Text = "&" & APLI_GENE_ITEM_VOLVER
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_VOLVER)

            Dim rm As New Resources.ResourceManager(GetType(frmInforme))
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = rm.GetString("titulo")
            ' All three buttons share one caption; the labels beside them serve as their tooltips.
            cmdBoton_1.Text = rm.GetString("boton")
            cmdBoton_2.Text = rm.GetString("boton")
            cmdBoton_3.Text = rm.GetString("boton")

            lblInforme_1.Text = rm.GetString("lbl_1")
            lblInforme_2.Text = rm.GetString("lbl_2")
            lblInforme_3.Text = rm.GetString("lbl_3")

            elToolTip.SetToolTip(cmdBoton_1, lblInforme_1.Text)
            elToolTip.SetToolTip(cmdBoton_2, lblInforme_2.Text)
            elToolTip.SetToolTip(cmdBoton_3, lblInforme_3.Text)

        Catch
            idiomaError(sIdioma)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the arguments only; nLapso and bTodos are used only when page 3 is printed.
    ''' </summary>
    Public Sub New(ByVal nOpc As Byte, ByVal oDirDatos As funGene.clsArchivo, ByVal eseEnsayo As clsEnsayoBombeo,
                   ByVal esaInterpreta As clsInterpreta, ByVal miImagen_1 As Image, ByVal miImagen_2 As Image,
                   Optional ByVal nLapso As Integer = 10, Optional ByVal bTodos As Boolean = False)

        InitializeComponent()

        _nOpc = nOpc
        _oDirDatos = oDirDatos
        _eseEnsayo = eseEnsayo
        _esaInterpreta = esaInterpreta
        _miImagen_1 = miImagen_1
        _miImagen_2 = miImagen_2
        _nLapso = nLapso
        _bTodos = bTodos

    End Sub

    Public Function DaButi() As Boolean
        Dim bSalir As Boolean = False

        Return bSalir
    End Function

    Private Sub iniFormu()

        With pan_2
            ' Page 2 is always available once the interpretation has data; otherwise only for a
            ' non-cyclic test whose first pumping entry has both nHasta and nDatoS set.
            If Not _esaInterpreta.hayDatos Then
                .Enabled = (Not _eseEnsayo.bCICLO And (_eseEnsayo.aBombeo.Count > 0 _
                            AndAlso _eseEnsayo.aBombeo(0).nHasta IsNot Nothing _
                            AndAlso _eseEnsayo.aBombeo(0).nDatoS IsNot Nothing))
            Else
                .Enabled = True
            End If
        End With
        cmdBoton_2.Enabled = pan_2.Enabled

        With pan_3
            ' Page 3 needs either a cyclic test with positive caudalCiclico or the same non-cyclic
            ' condition as page 2; the AndAlso chain keeps aBombeo(0) from being read when the
            ' list is empty.
            .Enabled = (_eseEnsayo.bCICLO And _eseEnsayo.caudalCiclico > 0) _
                        Or (Not _eseEnsayo.bCICLO And _eseEnsayo.aBombeo.Count > 0 _
                                AndAlso _eseEnsayo.aBombeo(0).nHasta IsNot Nothing _
                                AndAlso _eseEnsayo.aBombeo(0).nDatoS IsNot Nothing)
        End With
        cmdBoton_3.Enabled = pan_3.Enabled

    End Sub

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BAceptar_0.Click
        Dim bValor As Boolean
        Dim oBoton As Button = CType(sender, Button)
        Dim nBoton As Integer = getIndex(oBoton.Name)

        bValor = True
        Select Case nBoton
            Case 1
                bValor = DaButi()
                If Not bValor Then Exit Sub
                ' Set before DialogResult so FormClosing does not run this handler again.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Case Else
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
        ' For a modal form, setting DialogResult already ends ShowDialog; Hide also covers a form
        ' shown modelessly.
        Me.Hide()

    End Sub

    Private Sub cmdBoton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBoton_3.Click, cmdBoton_2.Click, cmdBoton_1.Click

        Dim oBoton As Button = CType(sender, Button)
        Dim nBoton As Integer = getIndex(oBoton.Name)

        Select Case nBoton
            Case 1
                ' Page 2 also takes the two images, and page 3 takes the lapse and the all flag.
                imprimePagina1(_oDirDatos, _eseEnsayo, _esaInterpreta)
            Case 2
                imprimePagina2(_oDirDatos, _eseEnsayo, _esaInterpreta, _miImagen_1, _miImagen_2)
            Case 3
                imprimePagina3(_oDirDatos, _eseEnsayo, _esaInterpreta, _nLapso, _bTodos)
        End Select

    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' A close by title bar or Alt+F4 leaves bCerrarForm False, so the close goes through
        ' BAceptar_Click for the return button, which sets the flag and DialogResult.
        If Not bCerrarForm Then
            BAceptar_Click(BAceptar_0, New System.EventArgs())
        End If

    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' The language must be read before Establecer_Idioma runs.
        sIdioma = IdiomaDeLaLibreria

        Establecer_Idioma()

        ' Centring uses integer division and changes only the location; a 1920-pixel-wide screen
        ' and an 800-pixel form give a left edge of 560.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2,
                                        (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2,
                                        0, 0, BoundsSpecified.Location)

        bMeMeto = True

        iniFormu()

        DaButi()

    End Sub

End Class
