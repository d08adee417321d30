' Edits how one chart series is drawn: its colour, size, visibility and representation type. The
' constructor keeps the object returned by the series' clonaClase. Load copies that object's
' values into form fields and controls, and each control's handler updates only those fields.
' BAceptar_Click writes the fields to the working series on accept, or leaves it untouched on
' cancel, and then hides the form so the caller can read MiSerie; closing the window any other way
' is routed through the cancel path.
Imports funGene.funMates
Imports funGene.funDeclara
Imports funGene.funValidaTeclas
Imports System.Threading
Imports System.Resources.ResourceManager
Imports System.Globalization
Imports funGene
Imports funSuiteCH.funDeclara

Public Class frmProRepreSerie
    Inherits braraZo.ctlFormRelleno


#Region "Variables Generales del Formulario"

    '/// Variables Generales del Formulario
    Private _miGrafico As clsGrafico
    ''' <summary>
    ''' Working series that the dialog edits and MiSerie returns; values reach it only through the
    ''' accept branch of BAceptar_Click.
    ''' </summary>
    Private _miSerie As clsRepresentaSerie
    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean = False
    Private bTodoOK As Boolean = False
    ''' <summary>
    ''' Pending values shown in the controls; they are copied to _miSerie together on accept and
    ''' dropped on cancel.
    ''' </summary>
    Private miColor As Color
    Private nTam As Byte
    Private bVisi As Boolean
    Private nTipo As funDeclara.Tipo_Representacion
    ''' <summary>
    ''' Default culture name; Load replaces it with IdiomaDeLaLibreria before the captions are set,
    ''' and the Catch reports whatever it holds.
    ''' </summary>
    Private sIdioma As String = "es-ES"

#End Region

#Region "Traduccion automática al idioma actual conf."

    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            chkDatos_0.Text = APLI_TRASERO_ROTU_VISIBLE
            Label2.Text = APLI_TRASERO_ROTU_TAMAÑO
            Label7.Text = APLI_TRASERO_ROTU_COLOR_SIMB
            GroupBox2.Text = APLI_TRASERO_ROTU_TIPOREPRE

            ' Option captions come from the same enum values that optTipoDat_CheckedChanged
            ' assigns for indices 1 to 4, so each label matches the type it stores.
            optTipoDat_1.Text = funDeclara.EnumToString(funDeclara.Tipo_Representacion.Lineas)
            optTipoDat_2.Text = funDeclara.EnumToString(funDeclara.Tipo_Representacion.Barras)
            optTipoDat_3.Text = funDeclara.EnumToString(funDeclara.Tipo_Representacion.Puntos)
            optTipoDat_4.Text = funDeclara.EnumToString(funDeclara.Tipo_Representacion.Circunferencias)

            Dim resources As New System.Resources.ResourceManager(GetType(frmProRepreSerie))
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)

        Catch
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub

#End Region


    '' Estas propiedades hay que recuperarlas al salir.
    Public ReadOnly Property MiSerie() As clsRepresentaSerie
        Get
            ' After Cancel this still returns the object taken from clonaClase in the constructor,
            ' without the dialog's pending edits.
            MiSerie = _miSerie
        End Get
    End Property


    Public Sub New(ByVal miGrafi As clsGrafico, ByVal esaSerie As clsRepresentaSerie)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        '' Código añadido después da llamada a InitializeComponent
        _miGrafico = miGrafi
        ' All edits target the object returned by clonaClase and never esaSerie itself, so the
        ' caller decides whether to use the result.
        _miSerie = esaSerie.clonaClase

    End Sub


    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles BAceptar_0.Click, BAceptar_1.Click

        Dim Index As Integer
        Dim ObjBot As Button

        ObjBot = CType(sender, System.Windows.Forms.Button)
        Index = funMisce.getIndex(ObjBot.Name)

        ' Field values reach the series only here. On Cancel they are discarded.
        ' The flag is set before DialogResult so FormClosing does not run the cancel path a second
        ' time. Hiding rather than closing keeps MiSerie readable after ShowDialog returns.
        bCerrarForm = True
        ' Only index 1 counts as accept; any other index takes the cancel branch.
        If Index = 1 Then
            '' Las opciones de aceptar ...
            _miSerie.miColor = miColor
            _miSerie.Grosor = nTam
            _miSerie.Visible = bVisi
            _miSerie.TipoRepresentacion = nTipo
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

        Me.Hide()
    End Sub


    Private Sub chkDatos_0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDatos_0.CheckedChanged
        bVisi = chkDatos_0.Checked
    End Sub


    Private Sub frmProRepreSerie_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If bCerrarForm = False Then
            ' Closing by the window's close box reaches here with the flag still False, and the
            ' cancel button is passed as sender so the series is left unchanged.
            BAceptar_Click(Me.BAceptar_0, New System.EventArgs())
        End If
    End Sub

    Private Sub frmProRepreSerie_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.sIdioma = IdiomaDeLaLibreria()
        Me.Establecer_Idioma()

        ' Shared suite variables are loaded once, before the series' values are read.
        If funSuiteCH.funDeclara.EstoyIniciada = False Then funSuiteCH.funDeclara.cargaVariables()

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Me.Text = _miSerie.SerieDatos.Nombre

        ' Each value is copied to its field and then shown in its control; setting
        ' chkDatos_0.Checked raises its handler, which writes the same value back to bVisi.
        miColor = _miSerie.miColor
        panDatos_0.BackColor = miColor
        nTam = _miSerie.Grosor()
        TextBox1.Text = nTam.ToString()
        bVisi = _miSerie.Visible
        chkDatos_0.Checked = bVisi
        '' Vamos a ver el tipo de representación ...
        nTipo = _miSerie.TipoRepresentacion

        Select Case nTipo
            Case funDeclara.Tipo_Representacion.Lineas
                optTipoDat_1.Checked = True
            Case funDeclara.Tipo_Representacion.Barras
                optTipoDat_2.Checked = True
            Case funDeclara.Tipo_Representacion.Puntos
                optTipoDat_3.Checked = True
            Case funDeclara.Tipo_Representacion.Circunferencias
                optTipoDat_4.Checked = True
            ' An unknown stored type shows the Lines option; nTipo becomes Lineas only if this
            ' assignment changes that option's state and so raises optTipoDat_CheckedChanged.
            Case Else
                optTipoDat_1.Checked = True
        End Select
    End Sub


    Private Sub optTipoDat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTipoDat_4.CheckedChanged, optTipoDat_3.CheckedChanged, optTipoDat_2.CheckedChanged, optTipoDat_1.CheckedChanged
        Dim ObjOpt As RadioButton
        Dim Index As Integer

        ObjOpt = CType(sender, System.Windows.Forms.RadioButton)
        Index = funMisce.getIndex(ObjOpt.Name)

        ' The index taken from the control's name picks the type; an index outside 1 to 4 leaves
        ' nTipo unchanged.
        Select Case Index
            Case 1
                nTipo = funDeclara.Tipo_Representacion.Lineas
            Case 2
                nTipo = funDeclara.Tipo_Representacion.Barras
            Case 3
                nTipo = funDeclara.Tipo_Representacion.Puntos
            Case 4
                nTipo = funDeclara.Tipo_Representacion.Circunferencias
        End Select
    End Sub


    Private Sub panDatos_0_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panDatos_0.MouseDoubleClick

        Dim Panel As Panel
        Dim Index As Integer
        Dim instColor As braraZo.frmColorPicker
        Dim indi As Integer
        Dim nColores As Integer

        Dim colores() As Color

        Panel = CType(sender, System.Windows.Forms.Panel)
        Index = funMisce.getIndex(Panel.Name)

        ' The picker starts from the shared palette aMisColores and the panel's current colour;
        ' the chosen colour is kept only on OK.
        instColor = New braraZo.frmColorPicker(aMisColores)
        instColor.elColor = Panel.BackColor
        If (instColor.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Panel.BackColor = (instColor.elColor)
            miColor = Panel.BackColor()

            colores = instColor.misColores()
            ' nColores, from fMin of both array lengths, bounds the loop over indices 0 to
            ' nColores - 1 in both arrays.
            nColores = fMin(colores.Length, aMisColores.Length)
            '' Guardamos los colores para el próximo lanzamiento del Color Picker
            '' Tal como hace Excel ...
            For indi = 0 To nColores - 1
                aMisColores(indi) = colores(indi)
            Next
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' whether or not OK was chosen.
        instColor.Close()
        instColor.Dispose()
    End Sub


    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        '/// Restringimos las pulsaciones del teclado
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub


    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        ' Val reads the leading number, so empty or non-numeric text gives 0 and becomes "1"; a
        ' value such as 75 is replaced by "10".
        If Val(TextBox1.Text) < 1 Then TextBox1.Text = "1"
        If Val(TextBox1.Text) > 50 Then TextBox1.Text = "10"
        ' After the two checks the leading number is 1 to 50, so it fits in a Byte.
        nTam = CType(Val(TextBox1.Text), Byte)
    End Sub
End Class
