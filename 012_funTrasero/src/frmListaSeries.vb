' Shows a resizable dialog that lists named items as checkboxes and returns the objects the user
' ticks. The constructor stores the title and the source list. Load wraps each item, with its
' Nombre, in a vTipoDuploObjeto entry in ListBox1, and LaLista unwraps the checked entries back to
' the original objects. The accept and cancel buttons and the window's close box all end in
' BAceptar_Click, which sets DialogResult and hides the form.
Imports funGene.funDeclara
Imports funGene.funMisce

Public Class frmListaSeries
    Inherits braraZo.ctlFormRelleno

    Dim _titulo As String = ""

    Dim _miLista As ArrayList
    ''' <summary>
    ''' Set only at the end of Load, so Resize leaves the layout alone until the list has been
    ''' filled.
    ''' </summary>
    Dim bMeMeto As Boolean = False
    ''' <summary>
    ''' Tells FormClosing whether a button has already set the dialog result.
    ''' </summary>
    Dim bCerrarForm As Boolean = False
    Dim bTodoOK As Boolean = False

    Dim miFuente As Font
    Dim miColor As Color

    Dim sIdioma As String = "es-ES"

#Region "Funciones Idioma"
    Private Sub Establecer_Idioma()
        Try

            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            btnSel_1.Text = APLI_GENE_ITEM_SELEC_TODO
            btnSel_0.Text = APLI_GENE_ITEM_SELEC_NADA

            ' Load replaces this resource title with _titulo straight after this method runs.
            Dim res As Resources.ResourceManager = New Resources.ResourceManager(GetType(frmListaSeries))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            Me.Text = res.GetString("titulo")

        Catch ex As Exception
            idiomaError(sIdioma)
        End Try

    End Sub
#End Region

    Public ReadOnly Property LaLista() As ArrayList
        Get
            Dim res As New ArrayList

            Dim i As Int32
            Dim vTD As vTipoDuploObjeto

            ' CheckedIndices comes in ascending index order, so the result follows the source
            ' list's order, not the order in which items were ticked.
            For Each i In ListBox1.CheckedIndices
                vTD = CType(ListBox1.Items(i), vTipoDuploObjeto)
                res.Add(vTD.oDato)
            Next

            Return res

        End Get


    End Property
    Public Sub New(ByVal elTitulo As String, ByVal miLista As ArrayList)
        MyBase.New()

        InitializeComponent()

        _titulo = elTitulo

        _miLista = miLista

    End Sub
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, _
    BAceptar_0.Click
        Dim bt As Button = CType(sender, Button)
        ' The two buttons are told apart by name. Index 1 accepts and any other index cancels.
        Dim Index As Integer = getIndex(bt.Name)

        bCerrarForm = True
        If Index = 1 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()

    End Sub
    Private Sub btnSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSel_0.Click, _
    btnSel_1.Click
        Dim bt As Button = CType(sender, Button)
        Dim Index As Integer = getIndex(bt.Name)

        Dim cs As CheckState
        If Index = 1 Then
            cs = CheckState.Checked
        Else
            cs = CheckState.Unchecked
        End If

        Dim i As Integer

        For i = 0 To ListBox1.Items.Count - 1
            ListBox1.SetItemCheckState(i, cs)
        Next

    End Sub
    Private Sub frmListaSeries_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bCerrarForm Then
            ' Closing the window without a button counts as Cancel, because the _0 button is
            ' passed.
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If
    End Sub

    Private Sub frmListaSeries_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim un As IConNombre
        Dim vTD As vTipoDuploObjeto
        Dim Exc As Exception

        Me.Size = New Size(298, 290)
        Me.MinimumSize = New Size(298, 290)

        sIdioma = funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        Me.Text = _titulo

        ListBox1.Items.Clear()

        Try
            ' Every item must implement IConNombre. If any item fails, the whole list is cleared,
            ' so no partial list is shown.
            For Each un In _miLista
                vTD = New vTipoDuploObjeto(un, un.Nombre)
                ListBox1.Items.Add(vTD)
            Next
        Catch Exc
            ListBox1.Items.Clear()
        End Try

        bMeMeto = True

    End Sub

    Private Sub frmListaSeries_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If bMeMeto And Me.WindowState <> FormWindowState.Minimized Then
            Dim sw As Integer
            Dim miTop As Integer
            ' The list panel height is rounded down to whole multiples of 15 pixels. For example,
            ' a height of 300 gives 235, then 225, so the panel is 227.
            miTop = Me.Height - 65

            sw = Int(miTop / 15) * 15
            panLista.Height = sw + 2

            ' Both select buttons share the width left beside Button1, which sits between them.
            sw = CInt((Panel2.Width - Button1.Width - 4) / 2)
            btnSel_1.Width = sw
            Button1.Left = btnSel_1.Left + btnSel_1.Width
            btnSel_0.Left = Button1.Left + Button1.Width
            btnSel_0.Width = sw

            ' Centres the accept strip horizontally, shifted 4 pixels to the left.
            picAceptar.Left = (Me.Width - picAceptar.Width) / 2 - 4

        End If
    End Sub
End Class
