' Shows a modal dialog for editing a project's name, selection colour, layers folder and notes. On
' load it fixes the language, centres itself, copies the project's values into the controls and
' enables Accept only while the name box has text. Accept writes the control values back into the
' project and returns OK. Cancel returns Cancel without touching the project, and any other close
' is routed through the cancel path via bCerrarForm. The colour swatch opens a picker, and the
' folder button opens a browser that also decides whether the listing button is usable.
Imports funGene.funGene
Imports funGene.funDeclara
Imports System.ComponentModel
Imports System.IO.Directory
Imports System.Globalization
Imports System.Threading
Imports System.Resources
Imports funHidro.funHidro
Imports braraZo.braraZoVB
Imports funSuiteCH.funDeclara


Public Class frmProProyecto
    Inherits braraZo.ctlFormRelleno

    ''' <summary>
    ''' The project is read in iniFormu and written to only on the Accept path of BAceptar_Click.
    ''' </summary>
    Private _Proyecto As clsProyectoMisSapos
    Private nMapColorSel As Integer
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set just before DialogResult in both button paths, so FormClosing can tell a button close
    ''' from a window close.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private elToolTip As ToolTip

    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Sets the UI culture before reading resources so GetString returns the strings for sIdioma.
    ''' It also needs elToolTip and _Proyecto, so Load calls it after creating the tooltip. Any
    ''' failure is passed to idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            Me.elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            Me.elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim ResourceManager As New Global.System.Resources.ResourceManager(GetType(frmProProyecto))
            Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = APLI_GENE_AVISO12 & " " & _Proyecto.Nombre

            lblRotulo_0.Text = ResourceManager.GetString("rotu_0")
            lblRotulo_1.Text = ResourceManager.GetString("rotu_1")
            lblRotulo_2.Text = APLI_GENE_ITEM_DESCRIPCION
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub

    Public Sub New(ByVal eseProyecto As clsProyectoMisSapos)
        Call InitializeComponent()
        _Proyecto = eseProyecto
    End Sub

    ''' <summary>
    ''' Returns True when the name box is non-empty and enables Accept to match, so an empty name
    ''' blocks saving.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bError As Boolean = False


        bError = Me.txtDatos_0.Text <> ""

        Me.BAceptar_1.Enabled = bError


        Return bError

    End Function

    Private Sub iniFormu()

        lblArchi.Text = APLI_GENE_ITEM_ARCHIVO & ": " & _Proyecto.Archivo.NombreCompleto
        elToolTip.SetToolTip(lblArchi, _Proyecto.Archivo.NombreCompleto)

        txtDatos_0.Text = _Proyecto.Nombre
        ' The colour is kept as an ARGB integer and shown on the swatch.
        nMapColorSel = _Proyecto.ColorSeleccion
        picColor.BackColor = Color.FromArgb(nMapColorSel)
        txtBuscar_0.Text = _Proyecto.DirCapas
        txtDatos_1.Text = _Proyecto.Observaciones

        ' The listing button is usable only when buscaDir returns a non-empty result for the
        ' stored folder.
        If funGene.buscaDir(txtBuscar_0.Text, FileAttribute.Normal) <> "" Then
            btnListado.Enabled = True
        Else
            btnListado.Enabled = False
        End If

    End Sub

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim ElBut As Button = CType(sender, Button)
        Dim Indice As Integer
        Dim bOk As Boolean

        Indice = funGene.funMisce.getIndex(ElBut.Name)
        bOk = True

        ' Index 1 saves, and any other index takes the cancel path.
        If Indice = 1 Then
            ' Validation runs again here. With an empty name the handler returns and the form
            ' stays open.
            bOk = DaButi()
            If Not bOk Then
                Exit Sub
            End If
            _Proyecto.Nombre = txtDatos_0.Text
            _Proyecto.ColorSeleccion = picColor.BackColor.ToArgb
            _Proyecto.DirCapas = txtBuscar_0.Text
            _Proyecto.Observaciones = txtDatos_1.Text
            ' Must be set before DialogResult, so FormClosing does not run the cancel path again
            ' after an accept.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            'cancelar
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        ' The form is hidden rather than disposed here, so the caller can still read DialogResult.
        Me.Hide()
    End Sub

    Private Sub btnListado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnListado.Click
        ' The listing dialog gets the current folder, and its result is not used.
        Dim demoDialog As New frmListadoCapas(0, txtBuscar_0.Text)

        If demoDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
        End If
        demoDialog.Close()
        demoDialog.Dispose()
    End Sub

    Private Sub cmdBuscar_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        Dim laCarpetaOno As FolderBrowserDialog
        Dim Resultado As DialogResult
        Dim sPath As String

        laCarpetaOno = New FolderBrowserDialog
        sPath = txtBuscar_0.Text
        With laCarpetaOno
            ' The browser starts at the folder already shown.
            .SelectedPath = sPath

            Resultado = .ShowDialog()
            If Resultado = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            If Resultado <> Windows.Forms.DialogResult.OK Or .SelectedPath = "" Then
                Exit Sub
            End If

            sPath = .SelectedPath
            ' Ensures a trailing backslash. For example, "C:\Capas" becomes "C:\Capas\".
            If sPath.Substring(sPath.Length - 1, 1) <> "\" Then
                sPath = sPath & "\"
            End If

        End With

        txtBuscar_0.Text = sPath

        If funGene.buscaDir(txtBuscar_0.Text, FileAttribute.Normal) <> "" Then
            btnListado.Enabled = True
        Else
            btnListado.Enabled = False
        End If

    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing by the window frame or by code, without a button, runs the cancel logic, which
        ' sets the flag and DialogResult Cancel.
        If Not bCerrarForm Then
            Me.BAceptar_Click(Me.BAceptar_0, New System.EventArgs())
        End If

    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        elToolTip = New ToolTip
        ' The library's language must be read before Establecer_Idioma applies it.
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Call Establecer_Idioma()

        With Me
            ' Centres on the primary screen. For example, a 600-pixel-wide form on a 1920-pixel
            ' screen gets X = 660, and width and height are left unchanged.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
            Me.txtBuscar_0.ReadOnly = True
            Me.txtBuscar_0.BackColor = SystemColors.Info

            bMeMeto = True
            iniFormu()
            Call DaButi()
        End With

    End Sub

    Private Sub picColor_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picColor.MouseDoubleClick

        ' The swatch changes only when the picker returns OK, and the project receives the colour
        ' only on Accept.
        Dim demoDialog As New braraZo.frmColorPicker(aMisColores)
        demoDialog.elColor = picColor.BackColor
        If demoDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            picColor.BackColor = demoDialog.elColor
        End If
        demoDialog.Close()
        demoDialog.Dispose()

    End Sub

    Private Sub lblDatos_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDatos_0.Click

    End Sub

    Private Sub txtBuscar_0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar_0.TextChanged

    End Sub
End Class
