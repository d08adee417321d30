Imports funGene
Imports funGene.funDeclara

''' <summary>
''' Members shared by the sub-panels of frmDatosPunto after the first: the IFormuChildHidro
''' plumbing, built as a child form hosted inside the dialog's central panel.
''' </summary>
Friend MustInherit Class frmDatosPuntoHijo
    Inherits braraZo.ctlFormRelleno
    Implements funDeclara.IFormuChildHidro

    ''' <summary>
    ''' The panel edits the point handed in by meteDatos; elProyecto is kept only for lookups such
    ''' as the inventory's photo folder in rutaFoto.
    ''' </summary>
    Protected elProyecto As clsProyectoHidro
    Protected esePunto As clsPuntoDalronia
    ''' <summary>
    ''' bMeMeto stays False until the first meteDatos has shown a point, so edits before then are
    ''' not marked as changes; bCerrarForm is set only by cerrarMe and is what lets FormClosing go
    ''' through.
    ''' </summary>
    Protected bSoyAlta, bSoloLectura, bMeMeto, bHayCambios, bCerrarForm As Boolean

    Public Event HeCambiado(ByVal miForm As IFormuChild) Implements IFormuChild.HeCambiado
    Public Event MeteMasDatos() Implements funDeclara.IFormuChildHidro.MeteMasDatos

    ''' <summary>
    ''' TopLevel False and no border let the form sit inside the host's panel as a plain child
    ''' control; Index and Orden both take miOrden.
    ''' </summary>
    Protected Sub New(ByVal miPapa As Form, ByVal miOrden As Integer, ByVal andeAndo As Point, ByVal ProyectoInventario As clsProyectoHidro, ByVal SoyAlta As Boolean, ByVal SoloLectura As Boolean)
        TopLevel = False
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        Index = miOrden
        Orden = miOrden
        LocaPorDefecto = andeAndo
        Location = andeAndo
        elProyecto = ProyectoInventario
        bSoyAlta = SoyAlta
        bSoloLectura = SoloLectura
    End Sub

    Public Property EstoyEnEdicion As Boolean Implements funDeclara.IFormuChildHidro.EstoyEnEdicion
    Public Property Index As Integer Implements IFormuChild.Index
    Public Property Orden As Integer Implements IFormuChild.Orden
    Public Property Nombre As String Implements IFormuChild.Nombre
    Public Property Texto As String Implements IFormuChild.Texto
    Public Property LocaPorDefecto As Point Implements IFormuChild.LocaPorDefecto
    Public Property HayCambios As Boolean Implements IFormuChild.HayCambios
        Get
            Return bHayCambios
        End Get
        Set(value As Boolean)
            bHayCambios = value
        End Set
    End Property
    Public Property MeMeto As Boolean Implements IFormuChild.MeMeto
        Get
            Return bMeMeto
        End Get
        Set(value As Boolean)
            bMeMeto = value
        End Set
    End Property
    ''' <summary>Always Nothing: these panels work on a point, not on a project document.</summary>
    Public ReadOnly Property Proyecto As clsProyecto Implements IFormuChild.Proyecto
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>Marks the panel dirty and tells the host, unless the panel is being filled.</summary>
    Protected Sub marcaCambio()
        ' marcaCambio is the only place here that raises HeCambiado, so the host hears of an edit
        ' only after meteDatos has set bMeMeto back to True.
        If Not bMeMeto Then Exit Sub
        bHayCambios = True
        RaiseEvent HeCambiado(Me)
    End Sub

    Public Overridable Sub cambiaIdioma() Implements IFormuChild.cambiaIdioma
    End Sub
    ''' <summary>
    ''' The flag must be set before Close, or the FormClosing handler below cancels the close.
    ''' </summary>
    Public Sub cerrarMe() Implements IFormuChild.cerrarMe
        bCerrarForm = True
        Close()
    End Sub
    Public Function comprobar() As Boolean Implements IFormuChild.comprobar
        Return True
    End Function
    Public Function validar() As Boolean Implements IFormuChild.validar
        Return True
    End Function
    Public Sub habilitaMe(ByVal bSi As Boolean) Implements IFormuChild.habilitaMe
        Enabled = bSi
    End Sub
    ''' <summary>
    ''' Re-running iniFormu is what applies the new read-only state; the base iniFormu does nothing,
    ''' so the effect depends on the subclass override.
    ''' </summary>
    Public Sub soloLectura(ByVal bSiNo As Boolean) Implements funDeclara.IFormuChildHidro.soloLectura
        bSoloLectura = bSiNo
        iniFormu()
    End Sub
    Public Overridable Sub iniFormu() Implements IFormuChild.iniFormu
    End Sub
    ''' <summary>
    ''' Only clears the dirty flag: these panels take their data through the point overload instead.
    ''' </summary>
    Public Function meteDatos(ByVal miProyecto As clsProyecto) As Boolean Implements IFormuChild.meteDatos
        bHayCambios = False
        Return True
    End Function
    ''' <summary>Takes the point to edit (the host's working copy) and shows it.</summary>
    Public Function meteDatos(ByVal elPunto As clsPuntoDalronia) As Boolean Implements funDeclara.IFormuChildHidro.meteDatos
        ' bMeMeto is dropped while muestraPunto fills the controls, so the change events that
        ' filling raises do not mark the panel dirty; the flags are then reset so the panel starts
        ' clean.
        esePunto = elPunto
        bMeMeto = False
        muestraPunto()
        bMeMeto = True
        bHayCambios = False
        Return True
    End Function
    ''' <summary>
    ''' Writes the panel's edits into the point given to meteDatos and returns Nothing; with no
    ''' point loaded only the dirty flag is cleared.
    ''' </summary>
    Public Function sacaDatos() As clsProyecto Implements IFormuChild.sacaDatos
        If esePunto IsNot Nothing Then guardaPunto()
        bHayCambios = False
        Return Nothing
    End Function
    Protected MustOverride Sub muestraPunto()
    Protected MustOverride Sub guardaPunto()

    Private Sub frmDatosPuntoHijo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only the host closes the panel, through cerrarMe.
        If Not bCerrarForm Then e.Cancel = True
    End Sub
End Class

''' <summary>
''' Photos tab of frmDatosPunto: the point's photo list (file, title, date, remarks), with
''' adding and removing photos. A photo's picture is read from its original file or, failing
''' that, from the inventory's photo folder.
''' </summary>
Friend Class frmDatosPunto_2
    Inherits frmDatosPuntoHijo

    Private misFotos As New List(Of vFoto)
    Friend WithEvents lstFotos As New ListBox With {.Dock = DockStyle.Left, .Width = 180, .IntegralHeight = False}
    Friend WithEvents picFoto As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom, .BorderStyle = BorderStyle.FixedSingle}
    Friend WithEvents txtTitulo As New TextBox With {.Dock = DockStyle.Top}
    Friend WithEvents txtObserva As New TextBox With {.Dock = DockStyle.Top, .Multiline = True, .Height = 48}
    Friend WithEvents dFecha As New DateTimePicker With {.Dock = DockStyle.Top, .Format = DateTimePickerFormat.Short}
    Friend WithEvents btnFoto_1 As New Button With {.Text = "Añadir foto...", .Dock = DockStyle.Top}
    Friend WithEvents btnFoto_2 As New Button With {.Text = "Quitar foto", .Dock = DockStyle.Top}
    ''' <summary>
    ''' Guard set while the code itself fills the list or the edit boxes, so the selection and
    ''' text-changed handlers ignore those events instead of writing the half-filled values back
    ''' into a photo.
    ''' </summary>
    Private bMuestro As Boolean

    Public Sub New(ByVal miPapa As Form, ByVal miOrden As Integer, ByVal andeAndo As Point, ByVal ProyectoInventario As clsProyectoHidro, ByVal SoyAlta As Boolean, ByVal SoloLectura As Boolean)
        MyBase.New(miPapa, miOrden, andeAndo, ProyectoInventario, SoyAlta, SoloLectura)
        Dim panDatos As New Panel With {.Dock = DockStyle.Bottom, .Height = 150}
        panDatos.Controls.AddRange(New Control() {btnFoto_2, btnFoto_1, txtObserva, dFecha, txtTitulo})
        ' picFoto is added first so it is at the front of the z-order and, being Fill, takes the
        ' space the docked list and bottom panel leave over.
        Controls.AddRange(New Control() {picFoto, panDatos, lstFotos})
        iniFormu()
    End Sub

    Public Overrides Sub iniFormu()
        txtTitulo.ReadOnly = bSoloLectura
        txtObserva.ReadOnly = bSoloLectura
        dFecha.Enabled = Not bSoloLectura
        btnFoto_1.Enabled = Not bSoloLectura
        btnFoto_2.Enabled = Not bSoloLectura
    End Sub

    ''' <summary>The photos as the panel holds them, in order.</summary>
    Friend ReadOnly Property Fotos As List(Of vFoto)
        Get
            Return misFotos
        End Get
    End Property

    Protected Overrides Sub muestraPunto()
        ' A new list, so adding and removing photos does not touch the point's own list until
        ' guardaPunto runs.
        misFotos = New List(Of vFoto)
        If esePunto IsNot Nothing Then misFotos.AddRange(esePunto.Fotos)
        rellenaLista(0)
    End Sub

    Protected Overrides Sub guardaPunto()
        ' The point's list is rebuilt from the panel's list, and nOrden is renumbered 1..n in list
        ' order, so removals leave no gaps: after removing the second of three photos the two left
        ' get orders 1 and 2.
        esePunto.Fotos.Clear()
        For i As Integer = 0 To misFotos.Count - 1
            Dim laFoto As vFoto = misFotos(i)
            laFoto.nOrden = i + 1
            esePunto.Fotos.Add(laFoto)
        Next
    End Sub

    ''' <summary>
    ''' Adds a photo taken from a file: next free ID, last in order, titled with the file name,
    ''' dated now. Returns its position in the list.
    ''' </summary>
    Friend Function addFoto(ByVal sArchivo As String) As Integer
        ' The new ID is one past the highest in use, not the count: with IDs 2 and 5 the new photo
        ' gets 6; an empty list gives 1.
        Dim nID As Integer = 0
        For Each f As vFoto In misFotos
            nID = Math.Max(nID, f.Id)
        Next
        Dim laFoto As New vFoto(nID + 1)
        laFoto.oArchiOri = New clsArchivo(sArchivo)
        laFoto.sArchi = IO.Path.GetFileName(sArchivo)
        laFoto.sTitulo = IO.Path.GetFileNameWithoutExtension(sArchivo)
        laFoto.sObserva = ""
        laFoto.nOrden = misFotos.Count + 1
        misFotos.Add(laFoto)
        rellenaLista(misFotos.Count - 1)
        marcaCambio()
        Return misFotos.Count - 1
    End Function

    Friend Sub removeFoto(ByVal nIndex As Integer)
        ' nIndex must be a valid position. The selection then moves to the same position, or to
        ' the new last one: removing index 2 of three selects index 1, and removing the only photo
        ' gives -1, which clears the view.
        misFotos.RemoveAt(nIndex)
        rellenaLista(Math.Min(nIndex, misFotos.Count - 1))
        marcaCambio()
    End Sub

    ''' <summary>Full path of a photo's picture: its original file if it exists, else the copy in the photo folder.</summary>
    Friend Function rutaFoto(ByVal laFoto As vFoto) As String
        If laFoto.oArchiOri IsNot Nothing AndAlso laFoto.oArchiOri.NombreCompleto <> "" AndAlso IO.File.Exists(laFoto.oArchiOri.NombreCompleto) Then
            Return laFoto.oArchiOri.NombreCompleto
        End If
        ' The folder and file name are joined by plain concatenation, so the folder is expected to
        ' end with a path separator; an empty result means no picture to show.
        Dim sDir As String = If(elProyecto Is Nothing, "", elProyecto.DirectorioFotosInventario)
        If sDir <> "" AndAlso laFoto.sArchi <> "" Then Return sDir & laFoto.sArchi
        Return ""
    End Function

    Private Sub rellenaLista(ByVal nSelec As Integer)
        ' While items are cleared and added the guard is up; it is lowered before SelectedIndex is
        ' set, so that assignment goes through lstFotos_SelectedIndexChanged and shows the photo.
        bMuestro = True
        lstFotos.Items.Clear()
        For Each f As vFoto In misFotos
            lstFotos.Items.Add(If(f.sTitulo <> "", f.sTitulo, f.sArchi))
        Next
        bMuestro = False
        If nSelec >= 0 AndAlso nSelec < lstFotos.Items.Count Then
            lstFotos.SelectedIndex = nSelec
        Else
            muestraFoto(-1)
        End If
    End Sub

    Private Sub muestraFoto(ByVal nIndex As Integer)
        bMuestro = True
        ' The previous picture is disposed before being replaced, so each shown photo does not
        ' keep its bitmap alive.
        If picFoto.Image IsNot Nothing Then picFoto.Image.Dispose()
        picFoto.Image = Nothing
        ' With no selection the text boxes are emptied but the date picker keeps whatever value it
        ' last had.
        If nIndex < 0 Then
            txtTitulo.Text = ""
            txtObserva.Text = ""
        Else
            Dim laFoto As vFoto = misFotos(nIndex)
            txtTitulo.Text = laFoto.sTitulo
            txtObserva.Text = laFoto.sObserva
            ' DateTimePicker rejects values outside MinDate..MaxDate, so a date out of that range
            ' leaves the previous date on screen.
            If laFoto.laFecha >= dFecha.MinDate AndAlso laFoto.laFecha <= dFecha.MaxDate Then dFecha.Value = laFoto.laFecha
            Dim sRuta As String = rutaFoto(laFoto)
            ' Any error while reading the file leaves the picture box empty rather than stopping
            ' the panel.
            Try
                ' A copy, so the file is not kept locked.
                If sRuta <> "" AndAlso IO.File.Exists(sRuta) Then
                    Using ima As Image = Image.FromFile(sRuta)
                        picFoto.Image = New Bitmap(ima)
                    End Using
                End If
            Catch ex As Exception
            End Try
        End If
        bMuestro = False
    End Sub

    ''' <summary>Writes the edited title, date and remarks back into the selected photo.</summary>
    Private Sub guardaFoto()
        Dim nIndex As Integer = lstFotos.SelectedIndex
        ' Runs on every keystroke and date change; skipped while the code itself is filling the
        ' boxes or when no photo is selected.
        If bMuestro OrElse nIndex < 0 Then Exit Sub
        Dim laFoto As vFoto = misFotos(nIndex)
        laFoto.sTitulo = txtTitulo.Text
        laFoto.sObserva = txtObserva.Text
        laFoto.laFecha = dFecha.Value
        ' The edited copy is stored back at its position so the list holds the new values.
        misFotos(nIndex) = laFoto
        ' Renaming the list entry is done under the guard so any selection event it raises does
        ' not reload the photo over the edit in progress.
        bMuestro = True
        lstFotos.Items(nIndex) = If(laFoto.sTitulo <> "", laFoto.sTitulo, laFoto.sArchi)
        bMuestro = False
        marcaCambio()
    End Sub

    Private Sub lstFotos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFotos.SelectedIndexChanged
        If Not bMuestro Then muestraFoto(lstFotos.SelectedIndex)
    End Sub

    ''' <summary>
    ''' One handler serves the title, remarks and date, so any of them writes all three back into
    ''' the selected photo.
    ''' </summary>
    Private Sub txtFoto_TextChanged(sender As Object, e As EventArgs) Handles txtTitulo.TextChanged, txtObserva.TextChanged, dFecha.ValueChanged
        guardaFoto()
    End Sub

    Private Sub btnFoto_1_Click(sender As Object, e As EventArgs) Handles btnFoto_1.Click
        Using dlg As New OpenFileDialog
            dlg.Title = funDeclara.APLI_HIDRO_AVISO001
            dlg.Filter = "Imágenes|*.jpg;*.jpeg;*.png;*.bmp;*.gif;*.tif;*.tiff|*.*|*.*"
            ' Cancelling the dialog adds nothing; a chosen file is added last and selected.
            If dlg.ShowDialog(Me) = DialogResult.OK Then addFoto(dlg.FileName)
        End Using
    End Sub

    Private Sub btnFoto_2_Click(sender As Object, e As EventArgs) Handles btnFoto_2.Click
        Dim nIndex As Integer = lstFotos.SelectedIndex
        ' Removing needs a selected photo and a confirmation; cancelling the question leaves the
        ' list as it is.
        If nIndex < 0 Then
            MsgBox(funDeclara.APLI_HIDRO_AVISO001 & ".", MsgBoxStyle.Exclamation)
        ElseIf MsgBox(funDeclara.APLI_HIDRO_AVISO002 & ".", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            removeFoto(nIndex)
        End If
    End Sub
End Class
