' Shows each row of a DataTable as a checkable list item labelled by its "ACUIFERO" column, and
' hands back the checked items' data. The constructor stores the title and table, and Load fills
' the list from them. The select buttons check or uncheck every item. The accept and cancel
' buttons set DialogResult and unlock closing, which FormClosing otherwise refuses. The caller
' then reads LaLista.
Imports funGene.funDeclara
Imports funGene.funMisce
Imports brimeTec.funDeclara

Public Class frmListaAcuiferos

    Private _titulo As String = ""

    Private _miTabla As DataTable

    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private bTodoOK As Boolean = False

    Private miFuente As Font
    Private miColor As Color

    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try

            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Me.btnSel_1.Text = APLI_GENE_ITEM_SELEC_TODO
            Me.btnSel_0.Text = APLI_GENE_ITEM_SELEC_NADA

        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Walks CheckedIndices in list order and returns each item's oDato. When nothing is checked,
    ''' the result is an empty ArrayList.
    ''' </summary>
    Public ReadOnly Property LaLista() As ArrayList
        Get
            Dim res As New ArrayList

            Dim iCo As Integer
            Dim miDato As vTipoDuploObjeto

            For Each iCo In ListBox1.CheckedIndices
                miDato = ListBox1.Items.Item(iCo)
                res.Add(miDato.oDato)
            Next

            Return res
        End Get
    End Property

    Public Sub New(ByVal elTitulo As String, ByVal miTabla As DataTable)
        MyBase.New()
        InitializeComponent()

        _titulo = elTitulo
        _miTabla = miTabla
    End Sub

    ''' <summary>
    ''' A resp of 1 gives OK; any other value gives Cancel.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim miBoton As Button = sender
        Dim resp As Integer
        resp = getIndex(miBoton.Name)

        ' This must be set before DialogResult, or FormClosing would cancel the close.
        bCerrarForm = True
        If resp = 1 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' Hiding rather than disposing keeps the list readable, so LaLista can still be called.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Applies one state to every index. A resp of 1 checks all items; anything else clears them.
    ''' </summary>
    Private Sub btnSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSel_1.Click, btnSel_0.Click
        Dim miBoton As Button = sender
        Dim resp As Integer
        Dim i As Integer
        resp = getIndex(miBoton.Name)

        Dim x As CheckState
        If resp = 1 Then
            x = CheckState.Checked
        Else
            x = CheckState.Unchecked
        End If

        For i = 0 To ListBox1.Items.Count - 1
            ListBox1.SetItemCheckState(i, x)
        Next

        Exit Sub
    End Sub

    Private Sub frmListaAcuiferos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes from the title bar are refused until an accept or cancel button has set
        ' bCerrarForm.
        e.Cancel = Not bCerrarForm
    End Sub

    Private Sub frmListaAcuiferos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Centres the form on the primary screen. Width and height are ignored here. For example,
        ' a 400-pixel form on a 1920-pixel screen gets X = (1920 - 400) \ 2 = 760.
        Me.SetBounds( _
            (Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, _
            BoundsSpecified.X Or BoundsSpecified.Y)

        ' The library language must be read before Establecer_Idioma sets the captions.
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        Me.Text = _titulo

        Me.ListBox1.Items.Clear()

        Dim miRow As DataRow

        Try

            For Each miRow In _miTabla.Rows
                Me.ListBox1.Items.Add(New vTipoDuploObjeto(miRow, miRow("ACUIFERO").ToString))
            Next

            Exit Sub
        Catch ex As Exception
            ' Any failure, such as a row without "ACUIFERO", leaves an empty list instead of a
            ' partial one.
            Me.ListBox1.Items.Clear()
        End Try

    End Sub
End Class
