' Shows a caller-supplied TreeView in a dialog where checking a node cascades that state down to
' every descendant and up through its ancestors, and tracks whether any check changed. The shared
' Instance keeps one live form, reused until it is disposed. Load applies the library language,
' centres the form, collapses the tree and clears the change flag; each AfterCheck then sets the
' flag and enables Accept. Accept closes with OK only after a change, and closing the window any
' other way is turned into a Cancel that hides the form instead of closing it.
Imports funGene.funMisce
Imports funGene.funDeclara
Imports System.ComponentModel
Public Class frmSelListaAnidada
    Inherits braraZo.ctlFormRelleno

    ''' <summary>
    ''' Single reused form; a disposed one is replaced on the next Instance call.
    ''' </summary>
    Private Shared ChildInstance As frmSelListaAnidada = Nothing
    Private TreeView1 As TreeView
    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Set when Accept is pressed with no changes, so FormClosing cancels the close and the form
    ''' stays open.
    ''' </summary>
    Private bOtraVezNo As Boolean = False
    Private bHayCambios As Boolean
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

    Public ReadOnly Property MiTreeView() As TreeView
        Get
            MiTreeView = TreeView1
        End Get
    End Property

    Sub New(ByVal eseTreeView As TreeView)
        MyBase.New()
        InitializeComponent()

        TreeView1 = eseTreeView
        ' Adding the TreeView to panCen reparents it, because a control can have only one parent.
        panCen.Controls.Add(TreeView1)
        TreeView1.Dock = DockStyle.Fill
        TreeView1.BringToFront()

        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

    End Sub

    ''' <summary>
    ''' An existing live form is returned as it is, so eseTreeView is used only when a new form has
    ''' to be built.
    ''' </summary>
    Public Shared Shadows Function Instance(ByVal eseTreeView As TreeView) As frmSelListaAnidada
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmSelListaAnidada(eseTreeView)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
    '
    Private Sub Establecer_Idioma()
        Try

            Dim resources As Resources.ResourceManager = New Resources.ResourceManager(GetType(frmSelListaAnidada))
            ' The UI culture is set for the whole thread before GetString, so the resource lookups
            ' resolve in sIdioma's culture.
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            Me.Text = resources.GetString("titulo")
            btnAceptar_1.Text = "&" + APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" + APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(btnAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(btnAceptar_0, APLI_GENE_ITEM_CANCELAR)

            elToolTip.SetToolTip(btnTree_1, resources.GetString("bT_1"))
            elToolTip.SetToolTip(btnTree_2, resources.GetString("bT_2"))
        Catch
            ' Any failure here, such as an unknown culture name, is passed to idiomaError and the
            ' rest of the labels stay unset.
            idiomaError(sIdioma)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the change flag and, as a side effect, keeps the Accept button enabled only while
    ''' there are changes.
    ''' </summary>
    Public Function DaButi() As Boolean
        DaButi = bHayCambios
        btnAceptar_1.Enabled = DaButi
    End Function
    Private Sub iniFormu()
        TreeView1.CollapseAll()
        bHayCambios = False
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar_1.Click, btnAceptar_0.Click
        Dim bSalir As Boolean
        Dim Boton As Button
        Dim nBoton As Integer
        Boton = CType(sender, Button)
        nBoton = getIndex(Boton.Name)
        bSalir = True
        bOtraVezNo = False
        ' Tells FormClosing that this close came from a button rather than from the window frame.
        bCerrarForm = True
        Select Case nBoton
            Case 1
                bSalir = DaButi()
                If bSalir Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    ' Leaves before Hide, so an Accept with no changes keeps the dialog visible.
                    bOtraVezNo = True
                    Exit Sub
                End If
            Case Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
        ' Hidden, not closed, so the instance and its TreeView survive for reuse through Instance.
        Me.Hide()

    End Sub
    '
    Private Sub btnTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTree_2.Click, btnTree_1.Click
        Dim Boton As Button
        Dim nBoton As Integer
        Boton = CType(sender, Button)
        nBoton = getIndex(Boton.Name)
        Select Case nBoton
            Case 1
                TreeView1.ExpandAll()
            Case Else
                TreeView1.CollapseAll()
        End Select
    End Sub
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If bOtraVezNo Then
            e.Cancel = True
        Else
            If Not bCerrarForm Then
                ' A close from the window frame is handled as Cancel, which sets the DialogResult
                ' and hides the form, and the real close is cancelled.
                btnAceptar_Click(btnAceptar_0, New System.EventArgs)
                e.Cancel = True
            End If

        End If
    End Sub
    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()
        With Me
            ' Centres on the primary screen, e.g. a 1920-wide screen and a 400-wide form give x =
            ' (1920 - 400) \ 2 = 760.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - .Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - .Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With
        iniFormu()
        bMeMeto = True
        DaButi()
    End Sub
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        ' Detached while the cascade sets Checked on other nodes, so those changes do not re-enter
        ' this handler; it is reattached at the end.
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

        Me.CheckedNodosHijos(e.Node)   'EL NODO QUE HA SIDO CHEQUEADO
        Me.CheckedNodoPadre(e.Node)    'EL PADRE DE ESE NODO HIJO QUE HA SIDO CHEQUEADO

        'expandir todos los nodos
        e.Node.ExpandAll()

        bHayCambios = True
        DaButi()

        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
    End Sub
    ''' <summary>
    ''' A checked node checks its parent only when every sibling is also checked, e.g. checking the
    ''' third of three children when two are already checked. An unchecked node unchecks its parent,
    ''' and this recursion repeats up to the root.
    ''' </summary>
    Private Sub CheckedNodoPadre(ByRef elNodo As TreeNode)
        Dim bRecorre As Boolean
        Dim nodoHijo As TreeNode
        If Not (elNodo.Parent Is Nothing) Then
            If elNodo.Checked Then
                bRecorre = True
                For Each nodoHijo In elNodo.Parent.Nodes
                    If Not nodoHijo.Checked Then
                        bRecorre = False
                    End If
                Next
                If bRecorre Then
                    elNodo.Parent.Checked = True
                    CheckedNodoPadre(elNodo.Parent)
                End If
            Else
                elNodo.Parent.Checked = False

                CheckedNodoPadre(elNodo.Parent)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the node's state to every descendant, depth first; a leaf does nothing.
    ''' </summary>
    Private Sub CheckedNodosHijos(ByRef elNodo As TreeNode)
        Dim objNodo As TreeNode
        If elNodo.Nodes.Count > 0 Then
            For Each objNodo In elNodo.Nodes
                objNodo.Checked = elNodo.Checked
                CheckedNodosHijos(objNodo)
            Next
        End If
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

    End Sub
End Class
