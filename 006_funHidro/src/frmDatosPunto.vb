''' <summary>
''' A dialog for adding or editing one clsPuntoDalronia point, with its fields spread over three
''' child forms docked in panCen and switched by checkboxes that behave like tabs. Load builds the
''' children and pushes a clone of the point into each through meteDatos, and every HeCambiado event
''' from a child re-runs DaButi to set the Accept button. On Accept, a new point, or an edited point
''' whose key fields changed, is checked against the inventory database before each child writes
''' back its data with sacaDatos. Cancel and the window's own close both go through
''' btnAceptar_Click, and the bCerrarForm and bOtraVezNo flags decide in FormClosing whether the
''' form may close.
''' </summary>
Public Class frmDatosPunto
#Region "Declaraciones"
    ''' <summary>
    ''' One shared instance, which Instance reuses until it has been disposed.
    ''' </summary>
    Private Shared ChildInstance As frmDatosPunto = Nothing

    Private elProyecto As clsProyectoHidro
    Private esePunto As clsPuntoDalronia
    Private bSoyAlta As Boolean
    Private bSoloLectura As Boolean
    Private misFormus As List(Of funDeclara.IFormuChildHidro)
    Private WithEvents fDatosPunto_1 As frmDatosPunto_1
    Private WithEvents fDatosPunto_2 As frmDatosPunto_2
    Private WithEvents fDatosPunto_3 As frmDatosPunto_3

    ''' <summary>
    ''' False while meteDatos loads the children, so the HeCambiado events they raise meanwhile do
    ''' not call DaButi.
    ''' </summary>
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set only by a completed Accept or Cancel; when it is false, FormClosing sends the close
    ''' through the Cancel path.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Set when a click must leave the dialog open, making FormClosing cancel the close.
    ''' </summary>
    Private bOtraVezNo As Boolean = False
    Private bHayCambios As Boolean
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"
#End Region
#Region "Entradas / Salidas"
    Public Property HayCambios As Boolean
        Get
            For Each miFormu As funDeclara.IFormuChildHidro In misFormus
                ' The OR result is stored back, so a change seen once stays reported until the
                ' setter or meteDatos clears the flag.
                bHayCambios = bHayCambios Or miFormu.HayCambios
            Next
            Return bHayCambios
        End Get

        Set(value As Boolean)
            bHayCambios = value
        End Set
    End Property

    Public Property Punto As clsPuntoDalronia
        Get
            Return esePunto
        End Get

        Set(value As clsPuntoDalronia)
            ' Loads the point into the children; misFormus is only created in Load, so this needs
            ' the form to have loaded.
            meteDatos(value)
        End Set
    End Property
#End Region
#Region "Gestion de la clase"
    Public Sub New(ByVal ProyectoInventario As clsProyectoHidro, _
                   ByVal elPunto As clsPuntoDalronia, _
                   ByVal SoyAlta As Boolean, _
                   ByVal SoloLectura As Boolean)

        Me.InitializeComponent()

        elProyecto = ProyectoInventario
        esePunto = elPunto.clonaClase

        bSoyAlta = SoyAlta

        ' Equals SoloLectura Or Not SePuedeEscribirBDInventario: asking for an editable form
        ' (False) on a project that cannot write the database (False) still gives read-only
        ' (True).
        bSoloLectura = Not (Not SoloLectura AndAlso elProyecto.SePuedeEscribirBDInventario)
    End Sub

    Public Shared Function Instance(ByVal ProyectoInventario As clsProyectoHidro, _
                                    ByVal elPunto As clsPuntoDalronia, _
                                    ByVal SoyAlta As Boolean, _
                                    ByVal SoloLectura As Boolean) As frmDatosPunto

        ' When a live instance exists, the new arguments are not applied to it; it is only brought
        ' to the front.
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmDatosPunto(ProyectoInventario, elPunto, SoyAlta, SoloLectura)
        End If
        ChildInstance.BringToFront()

        Return ChildInstance
    End Function

    Private Sub Establecer_Idioma()
        Try
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDatosPunto))

            ' The UI culture is set on the whole current thread, and the GetString calls below use
            ' it.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            If bSoyAlta Then
                Me.Text = resources.GetString("titulo1")
            Else
                Me.Text = resources.GetString("titulo2") & " " & esePunto.ToString
            End If

            btnAceptar_1.Text = "&" & funGene.APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" & funGene.APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(btnAceptar_1, funGene.APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(btnAceptar_0, funGene.APLI_GENE_ITEM_CANCELAR)

            chkPesta_1.Text = resources.GetString("chkPesta_1")
            chkPesta_2.Text = resources.GetString("chkPesta_2")
            chkPesta_3.Text = resources.GetString("chkPesta_3")

            elToolTip.SetToolTip(chkPesta_1, resources.GetString("toolPesta_1"))
            elToolTip.SetToolTip(chkPesta_2, resources.GetString("toolPesta_2"))
            elToolTip.SetToolTip(chkPesta_3, resources.GetString("toolPesta_3"))

        Catch ex As Exception
            funGene.idiomaError(sIdioma)

        End Try
    End Sub

    Public Function DaButi() As Boolean
        ' Accept is enabled when the form is read-only, so it can still be closed with OK, or when
        ' a child reports changes.
        DaButi = bSoloLectura Or HayCambios
        btnAceptar_1.Enabled = DaButi
    End Function
#End Region
#Region "Funciones Privadas"
    ''' <summary>
    ''' Clears every child's flag first, because the HayCambios getter would OR them back into the
    ''' result.
    ''' </summary>
    Private Sub descartaCambios()
        For Each miFormu As funGene.funDeclara.IFormuChild In misFormus
            miFormu.HayCambios = False
        Next
        HayCambios = False
    End Sub

    Private Sub iniFormu()
        ' The photo tab is enabled only when the project has a photo directory.
        chkPesta_2.Enabled = elProyecto.DirectorioFotosInventario <> ""

        meteDatos(esePunto)

        bHayCambios = False

    End Sub
    ''' <summary>
    ''' The children always receive a clone, never the caller's object; a Nothing point is passed to
    ''' them as Nothing. Always returns True.
    ''' </summary>
    Private Function meteDatos(ByVal elPunto As clsPuntoDalronia) As Boolean
        bMeMeto = False

        If elPunto IsNot Nothing Then
            esePunto = elPunto.clonaClase
        Else
            esePunto = Nothing
        End If

        For Each miFormu In misFormus
            miFormu.meteDatos(esePunto)
        Next

        bMeMeto = True
        bHayCambios = False

        Return True
    End Function
#End Region
#Region "Funciones Publicas"

#End Region
#Region "Eventos"
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar_0.Click, btnAceptar_1.Click
        Dim btnTemp As Button = sender
        ' An index of 1 is taken as Accept; every other index goes to the Cancel branch.
        Dim nBoton As Integer = funGene.getIndex(btnTemp.Name)

        ' The key fields are read from the first child before sacaDatos runs, so they can be
        ' compared with the point as it was loaded.
        Dim sHoja As String = fDatosPunto_1.txtDatos_1.Text.Trim
        Dim sOctante As String = fDatosPunto_1.txtDatos_2.Text.Trim
        Dim sPunto As String = fDatosPunto_1.txtDatos_3.Text.Trim
        Dim sNombre As String = fDatosPunto_1.txtDatos_10.Text.Trim
        Dim bOK As Boolean = True
        bOtraVezNo = False

        Select Case nBoton
            Case 1 ' Aceptar
                ' With no changes on a writable form DaButi is False, and the dialog stays open.
                bOK = DaButi()
                If bOK Then
                    If Not bSoloLectura Then
                        ' And binds tighter than OrElse, so a new point is always checked, while
                        ' an existing one is checked only if the sheet, octant, point or name text
                        ' differs.
                        If bSoyAlta OrElse Not bSoyAlta And (sHoja <> esePunto.Hoja Or sOctante <> esePunto.Octante Or sPunto <> esePunto.Punto Or sNombre <> esePunto.Nombre) Then
                            If funInventario.compruebaExistePunto(elProyecto.ConexionBDInventario, sHoja, sOctante, sPunto, sNombre) Then
                                MsgBox(funDeclara.APLI_HIDRO_AVISO128 & ".", MsgBoxStyle.Exclamation, funGene.APLI_GENE_AVISO37)
                                bOK = False
                            End If
                        End If
                    End If

                    If bOK Then
                        For Each miFormu In misFormus
                            miFormu.sacaDatos()
                        Next
                        bCerrarForm = True
                        DialogResult = System.Windows.Forms.DialogResult.OK
                    Else
                        ' A point that already exists keeps the dialog open to change its key.
                        Exit Sub
                    End If
                Else
                    bOtraVezNo = True
                    Exit Sub
                End If

            ' Yes saves through Accept, Cancel keeps the dialog open, and No falls through and
            ' closes with Cancel.
            Case Else ' Cancelar
                Dim vbRestultado As DialogResult

                If HayCambios Then
                    vbRestultado = MessageBox.Show(funGene.APLI_GENE_AVISO93 & "." & vbCrLf & funGene.APLI_GENE_AVISO80_1, funGene.APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    If vbRestultado = Windows.Forms.DialogResult.Yes Then
                        ' Answering Yes runs the full Accept path, including the duplicate check,
                        ' which closes the dialog with OK or keeps it open.
                        btnAceptar_Click(btnAceptar_1, e)
                        Exit Sub
                    ElseIf vbRestultado = Windows.Forms.DialogResult.Cancel Then
                        bOtraVezNo = True
                        Exit Sub
                    End If
                End If

                bCerrarForm = True
                DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Select
        ' Reached only after the OK or Cancel result has been set, because every path that keeps
        ' the dialog open leaves with Exit Sub.
        bCerrarForm = True
        Me.Hide()
    End Sub

    Private Sub chkPesta_CheckedChanged(sender As Object, e As EventArgs) Handles chkPesta_3.CheckedChanged, chkPesta_1.CheckedChanged, chkPesta_2.CheckedChanged
    End Sub

    Private Sub chkPesta_Click(sender As Object, e As EventArgs) Handles chkPesta_3.Click, chkPesta_1.Click, chkPesta_2.Click
        ' The checkboxes act as tabs: a click that checks a box shows only its child form. A click
        ' that unchecks a box changes no visibility.
        Dim chkPestaña As CheckBox = sender
        Dim nPestaña As Integer = funGene.getIndex(chkPestaña.Name)

        If chkPestaña.Checked Then
            Select Case nPestaña
                Case 1
                    fDatosPunto_1.Visible = True
                    fDatosPunto_2.Visible = False
                    fDatosPunto_3.Visible = False
                    fDatosPunto_1.Show()
                Case 2
                    fDatosPunto_1.Visible = False
                    fDatosPunto_2.Visible = True
                    fDatosPunto_3.Visible = False
                    fDatosPunto_2.Show()
                Case 3
                    fDatosPunto_1.Visible = False
                    fDatosPunto_2.Visible = False
                    fDatosPunto_3.Visible = True
                    fDatosPunto_3.Show()
            End Select
        End If

        ' All boxes are cleared and the clicked one is checked again, so exactly one stays
        ' checked, even when the current tab is clicked and toggled off.
        chkPesta_1.Checked = False
        chkPesta_2.Checked = False
        chkPesta_3.Checked = False
        chkPestaña.Checked = True
    End Sub

    Private Sub fDatosPunto_1_HeCambiado(miFormu As funGene.funDeclara.IFormuChild) Handles fDatosPunto_1.HeCambiado
        ' Changes that a child reports while meteDatos is loading it are ignored.
        If bMeMeto Then DaButi()
    End Sub

    Private Sub fDatosPunto_2_HeCambiado(miFormu As funGene.funDeclara.IFormuChild) Handles fDatosPunto_2.HeCambiado
        If bMeMeto Then DaButi()
    End Sub

    Private Sub fDatosPunto_3_HeCambiado(miFormu As funGene.funDeclara.IFormuChild) Handles fDatosPunto_3.HeCambiado
        If bMeMeto Then DaButi()
    End Sub

    Private Sub frmHerramientas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If bOtraVezNo Then
            e.Cancel = True
        Else
            ' A close not started by Accept or Cancel, such as the window's close box, goes
            ' through the Cancel path, and this close is stopped. That path sets bCerrarForm and
            ' the dialog result itself.
            If Not bCerrarForm Then
                btnAceptar_Click(btnAceptar_0, New System.EventArgs)
                e.Cancel = True
            End If
        End If

        If Not e.Cancel Then
            ' Once closing goes ahead, the children are closed with cerrarMe in the reverse of
            ' their creation order.
            For i As Integer = misFormus.Count - 1 To 0 Step -1
                Dim miFormu As funDeclara.IFormuChildHidro = misFormus.Item(i)
                miFormu.cerrarMe()
                miFormu = Nothing
            Next
        End If
    End Sub

    Private Sub frmHerramientas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip

        ' The third tab is hidden, though its child form is still created and loaded.
        chkPesta_3.Visible = False

        sIdioma = funGene.IdiomaDeLaLibreria

        Establecer_Idioma()

        ' Only the location is applied, centring the form on the primary screen: a screen 1920
        ' wide and a form 800 wide give x = (1920 − 800) \ 2 = 560.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        misFormus = New List(Of funDeclara.IFormuChildHidro)

        ' Each child gets its tab index and the same project, add and read-only flags as the
        ' dialog. It is shown once so it is built, and the visibility settings below hide all but
        ' the first.
        fDatosPunto_1 = New frmDatosPunto_1(Me, 1, New Point(0, 0), elProyecto, bSoyAlta, bSoloLectura)
        misFormus.Add(fDatosPunto_1)
        panCen.Controls.Add(fDatosPunto_1)
        fDatosPunto_1.Dock = DockStyle.Fill
        fDatosPunto_1.Show()

        fDatosPunto_2 = New frmDatosPunto_2(Me, 2, New Point(0, 0), elProyecto, bSoyAlta, bSoloLectura)
        misFormus.Add(fDatosPunto_2)
        panCen.Controls.Add(fDatosPunto_2)
        fDatosPunto_2.Dock = DockStyle.Fill
        fDatosPunto_2.Show()

        fDatosPunto_3 = New frmDatosPunto_3(Me, 3, New Point(0, 0), elProyecto, bSoyAlta, bSoloLectura)
        misFormus.Add(fDatosPunto_3)
        panCen.Controls.Add(fDatosPunto_3)
        fDatosPunto_3.Dock = DockStyle.Fill
        fDatosPunto_3.Show()

        chkPesta_1.Checked = True

        fDatosPunto_3.Visible = False
        fDatosPunto_2.Visible = False
        fDatosPunto_1.Visible = True

        ' Loads the point while bMeMeto is false, then clears the change flag so loading does not
        ' count as an edit.
        iniFormu()

        ' From here on, child changes update the Accept button, and DaButi sets its starting
        ' state.
        bMeMeto = True
        DaButi()
    End Sub
#End Region
End Class
