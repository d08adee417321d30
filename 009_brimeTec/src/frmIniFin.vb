' A dialog that asks the user to pick the graph nodes to link to one graph element, either a node
' or an arc. For a node element, only the second combo is shown. For an arc, both combos are
' filled by funGrafos.cargaCombo, using a numeric code chosen from the arc type. DaButi enables
' the accept button only when the required selections exist, and it runs at load and after every
' combo change. The caller reads NodoIni and NodoFin once the dialog returns OK.
Imports funGene
Imports funGene.funMisce
Imports funGene.funDeclara

Public Class frmIniFin

    Private eseGrafo As clsCapaGrafo
    Private eseEle As clsGrafoEle

    Private bMeMeto As Boolean

    ''' <summary>
    ''' Set by both button paths. If it is still False when the window closes, FormClosing sends the
    ''' close through the cancel path.
    ''' </summary>
    Private bCerrarForm As Boolean = False

    Dim elToolTip As ToolTip

    ''' <summary>
    ''' Load replaces this with IdiomaDeLaLibreria before Establecer_Idioma reads it.
    ''' </summary>
    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()

        ' elToolTip must exist before this runs, which Load ensures. Any failure here, including a
        ' missing resource culture, goes to idiomaError with the requested culture name.
        Try

            'ASIGNAMOS RECURSOS AL IDIOMA
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            elToolTip.SetToolTip(Me.BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(Me.BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            'Variable para recuperar los literales
            Dim rm As New Resources.ResourceManager(GetType(frmIniFin))
            ' Set before GetString, because GetString with no culture argument reads
            ' CurrentUICulture.
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            Me.Text = rm.GetString("titulo")

        Catch

            idiomaError(sIdioma)

        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when nothing is selected. Otherwise the selected item must be a vTipoDuplo, and
    ''' its nIDE is returned.
    ''' </summary>
    Public ReadOnly Property NodoIni() As Integer
        Get
            If cmbDatos_1.SelectedIndex < 0 Then Return 0
            Dim b As vTipoDuplo = cmbDatos_1.SelectedItem
            Return b.nIDE
        End Get
    End Property


    ''' <summary>
    ''' Same rule as NodoIni, applied to the second combo.
    ''' </summary>
    Public ReadOnly Property NodoFin() As Integer
        Get
            If cmbDatos_2.SelectedIndex < 0 Then Return 0
            Dim b As vTipoDuplo = cmbDatos_2.SelectedItem
            Return b.nIDE
        End Get
    End Property

    ''' <summary>
    ''' Only stores the graph and element here. The combos are filled later, on Load.
    ''' </summary>
    Public Sub New(ByVal elGrafo As clsCapaGrafo, ByVal elElemento As clsGrafoEle)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        eseGrafo = elGrafo
        eseEle = elElemento

    End Sub

    ''' <summary>
    ''' The second combo is always required, and the first only for arcs. For example, an arc with a
    ''' choice in combo 2 but none in combo 1 gives False, so the accept button is disabled.
    ''' BAceptar_Click also uses this result to refuse OK.
    ''' </summary>
    Public Function DaButi() As Boolean

        DaButi = False
        DaButi = cmbDatos_2.SelectedIndex >= 0
        If TypeOf eseEle Is clsGrafoEleNodo Then


        Else
            DaButi = DaButi And cmbDatos_1.SelectedIndex >= 0
        End If
        Me.BAceptar_1.Enabled = DaButi


    End Function

    Private Sub iniFormu()

        'Recuperamos los Nodos Conectables con la Seleccion
        If TypeOf eseEle Is clsGrafoEleNodo Then

            Me.lblCombo_1.Visible = False
            Me.cmbDatos_1.Visible = False
            Me.lblCombo_2.Text = "Nodo receptor"
            ' Moves the label and combo up 26 pixels into the space left by the hidden first
            ' combo.
            Me.lblCombo_2.Top = Me.lblCombo_2.Top - 26
            Me.cmbDatos_2.Top = Me.cmbDatos_2.Top - 26

            Dim TipoN As funGrafos.TipoNodos
            TipoN = eseEle.TipoNodo
            ' Node types not listed get an empty combo, so DaButi keeps the accept button
            ' disabled.
            Select Case TipoN

                Case funGrafos.TipoNodos.Aportacion


                    Me.lblCombo_2.Text = "Nodo receptor"
                    funGrafos.cargaCombo(Me.cmbDatos_2, eseGrafo, eseEle, 14, True, False, False)


                Case funGrafos.TipoNodos.Evaporacion

                    Me.lblCombo_2.Text = "Nodo receptor"
                    funGrafos.cargaCombo(Me.cmbDatos_2, eseGrafo, eseEle, 31, True, False, False)

                Case funGrafos.TipoNodos.Sondeo

                    Me.lblCombo_2.Text = "Acuífero relacionado"
                    funGrafos.cargaCombo(Me.cmbDatos_2, eseGrafo, eseEle, 32, True, False, False)

                Case Else

                    Me.cmbDatos_2.Items.Clear()

            End Select

        Else

            ' The arc type chooses the filter code for the origin combo. Arc types not listed
            ' clear it, which keeps the accept button disabled.
            Select Case CType(eseEle, clsGrafoEleArco).TipoArco

                Case funGrafos.TipoArcos.Toma, funGrafos.TipoArcos.Toma_ecologica
                    funGrafos.cargaCombo(Me.cmbDatos_1, eseGrafo, eseEle, 14, True, False, False)
                Case funGrafos.TipoArcos.Conduccion, funGrafos.TipoArcos.Conduccion_rio
                    funGrafos.cargaCombo(Me.cmbDatos_1, eseGrafo, eseEle, 15, True, False, False)
                Case funGrafos.TipoArcos.Descarga_natural
                    funGrafos.cargaCombo(Me.cmbDatos_1, eseGrafo, eseEle, 18, True, False, False)
                Case Else
                    Me.cmbDatos_1.Items.Clear()
            End Select

            ' Toma and Conduccion arcs skip this clearing before their reload below.
            If CType(eseEle, clsGrafoEleArco).TipoArco <> funGrafos.TipoArcos.Toma AndAlso CType(eseEle, clsGrafoEleArco).TipoArco <> funGrafos.TipoArcos.Conduccion Then
                Me.cmbDatos_2.Items.Clear()
            End If

            Select Case CType(eseEle, clsGrafoEleArco).TipoArco

                Case funGrafos.TipoArcos.Toma
                    funGrafos.cargaCombo(Me.cmbDatos_2, eseGrafo, eseEle, 16, True, False, False)

                Case funGrafos.TipoArcos.Conduccion
                    funGrafos.cargaCombo(Me.cmbDatos_2, eseGrafo, eseEle, 11, True, False, False)

                Case funGrafos.TipoArcos.Conduccion_rio
                    funGrafos.cargaCombo(Me.cmbDatos_2, eseGrafo, eseEle, 110, True, False, False)

                Case funGrafos.TipoArcos.Descarga_natural
                    funGrafos.cargaCombo(Me.cmbDatos_2, eseGrafo, eseEle, 14, True, False, False)

                Case funGrafos.TipoArcos.Toma_ecologica
                    funGrafos.cargaCombo(Me.cmbDatos_2, eseGrafo, eseEle, 19, True, False, False)

                Case Else
                    Me.cmbDatos_2.Items.Clear()

            End Select

        End If

    End Sub

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click

        Dim elBoton As Button = CType(sender, Button)
        ' Index 1 is the accept button, and every other index is treated as cancel.
        Dim indice As Integer = funMisce.getIndex(elBoton.Name)

        Dim bActuCons As Boolean = True

        If indice = 1 Then

            bActuCons = DaButi()
            ' With incomplete selections, the dialog stays open and no result is set.
            If Not bActuCons Then Exit Sub
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Else

            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End If


        ' Hiding keeps the form and its combos alive, so NodoIni and NodoFin stay readable after
        ' ShowDialog returns.
        Me.Hide()

    End Sub

    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged

        DaButi()

    End Sub

    Private Sub cmbDatos_2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_2.SelectedIndexChanged

        DaButi()

    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A close from the title bar or similar is handled as a cancel. The cancel path sets
        ' bCerrarForm, so it runs only once.
        If Not bCerrarForm Then

            Call BAceptar_Click(Me.BAceptar_0, New System.EventArgs)

        End If

    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        elToolTip = New ToolTip
        sIdioma = IdiomaDeLaLibreria()
        Establecer_Idioma()

        ' Centres the form on the primary screen, and only X and Y are applied. For example, a
        ' 1920-wide screen and a 400-wide form give X = 760.
        Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        bMeMeto = True

        'Inciamos formulario
        iniFormu()

        ' Sets the first enabled state of the accept button from the freshly loaded combos.
        DaButi()

    End Sub

End Class
