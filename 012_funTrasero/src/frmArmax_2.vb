' Shows one step of a three-step parameter dialog for a pair of time series: a first and a second
' series name, notes shown as RTF, and three numeric parameters with optional access to a shared
' graph window. The constructor keeps each starting parameter within its limits. Load sets each
' spinner's range and value and decides which controls are live from the step option. The buttons
' record the choice in DialogResult and hide the form, so the caller can read the parameter
' properties afterwards.
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funMisce

Public Class frmArmax_2: Inherits braraZo.ctlFormRelleno

    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set to True by every button path so that FormClosing can tell a closing by button from one
    ''' by the window's close box.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Step option: 1 makes the first two spinners editable, 2 makes the third spinner, the check
    ''' box and the back button active; the title shows nOpc + 1 as the step number.
    ''' </summary>
    Private nOpc As Byte = 1

    Private _miProyecto As clsProyectoTrasero
    Private _miSerieInd As clsSerieDatosTempo
    Private _miSerieDep As clsSerieDatosTempo
    Private sTexto As String
    Private nParAuto As Byte
    Private nParExte As Byte
    Private nParMovi As Byte

    Private nTope1Max As Integer
    Private nTope1Min As Integer
    Private nTope2Max As Integer
    Private nTope2Min As Integer
    Private nTope3Max As Integer
    Private nTope3Min As Integer

    Private eseGrafi As clsGrafico = Nothing
    ''' <summary>
    ''' Held between clicks so that repeated graph requests reuse one window rather than opening new
    ''' ones.
    ''' </summary>
    Private WithEvents fGrafi As frmGrafico

    Private sIdioma As String = "es-ES"
    Private Sub Establecer_Idioma()


        Try

            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Dim objResourceManager As New System.Resources.ResourceManager(GetType(frmArmax_2))
            ' ResourceManager.GetString looks up the current UI culture, so the culture has to be
            ' set before the strings are read. Any exception goes to idiomaError.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = objResourceManager.GetString("titulo") & _
                    " (" & APLI_GENE_ITEM_PASO & " " & (nOpc + 1).ToString & " " & APLI_GENE_ITEM_PREPOSI_DE & " 3)"
            txtDatos_1.Text = objResourceManager.GetString("combo_1")
            txtDatos_2.Text = objResourceManager.GetString("combo_2")

            GroupBox_2.Text = objResourceManager.GetString("parametros")
            lblPara_1.Text = objResourceManager.GetString("label1")
            lblPara_2.Text = objResourceManager.GetString("label2")
            lblPara_3.Text = objResourceManager.GetString("label3")
            chkInfo_1.Text = objResourceManager.GetString("chkInfo_1")

        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub

    Public ReadOnly Property ParamAutorregresivos() As Byte
        Get
            ParamAutorregresivos = nParAuto
        End Get
    End Property
    Public ReadOnly Property ParamExterno() As Byte
        Get
            ParamExterno = nParExte
        End Get
    End Property
    Public ReadOnly Property ParamMedMovil() As Byte
        Get
            ParamMedMovil = nParMovi
        End Get
    End Property
    ''' <summary>
    ''' Reads the check box directly, so it gives its current state whichever button hid the form.
    ''' </summary>
    Public ReadOnly Property UsarResiduos() As Boolean
        Get
            UsarResiduos = chkInfo_1.Checked
        End Get
    End Property


    Public Sub New(ByVal Opcion As Byte, ByVal eseProyecto As clsProyectoTrasero, _
                   ByVal esaSerieInd As clsSerieDatosTempo, ByVal esaSerieDep As clsSerieDatosTempo, _
                   ByVal elTexto As String, _
                   ByVal ParAuto As Byte, ByVal ParExte As Byte, ByVal ParMovi As Byte, ByVal UsarResiduos As Boolean, _
                   ByVal Topes() As Byte, ByVal miGrafi As clsGrafico)

        InitializeComponent()

        nOpc = Opcion
        _miProyecto = eseProyecto
        _miSerieInd = esaSerieInd
        _miSerieDep = esaSerieDep
        sTexto = elTexto

        ' Topes is read at indexes 1 to 6 as min/max pairs for the three parameters. Each starting
        ' value passes through fMin with the upper limit and then fMax with the lower one, which
        ' keeps the spinner assignments in Load within Minimum and Maximum. For example, limits 0
        ' and 3 with ParAuto 5 give 3.
        nTope1Min = Topes(1)
        nTope1Max = Topes(2)
        nParAuto = CByte(fMax(nTope1Min, fMin(CInt(ParAuto), nTope1Max)))
        nTope2Min = Topes(3)
        nTope2Max = Topes(4)
        nParExte = CByte(fMax(nTope2Min, fMin(CInt(ParExte), nTope2Max)))
        nTope3Min = Topes(5)
        nTope3Max = Topes(6)
        nParMovi = CByte(fMax(nTope3Min, fMin(CInt(ParMovi), nTope3Max)))

        chkInfo_1.Checked = UsarResiduos

        eseGrafi = miGrafi

    End Sub

    ''' <summary>
    ''' Returns True only when both series are set and enables the accept button to match. The
    ''' spinner values play no part in the result.
    ''' </summary>
    Public Function DaButi() As Boolean

        DaButi = True

        If _miSerieInd Is Nothing Or _miSerieDep Is Nothing Then
            DaButi = False
        End If

        BAceptar_1.Enabled = DaButi

    End Function

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim Elboton As Button = CType(sender, Button)
        ' Tells the two buttons apart by getIndex on the control name: index 1 is accept and
        ' anything else is cancel.
        Dim Index As Integer = getIndex(Elboton.Name)
        Dim Aviso As Boolean = True

        If Index = 1 Then

            Aviso = DaButi()
            If Aviso = False Then
                Exit Sub
            End If

            ' The spinner values are copied back only on accept. On cancel the properties keep the
            ' constructor's clamped values.
            nParAuto = CByte(NumericUpDown_1.Value)
            nParExte = CByte(NumericUpDown_2.Value)
            nParMovi = CByte(NumericUpDown_3.Value)

            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Else

            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        End If

        ' Hiding rather than closing keeps the form and its properties readable by the caller.
        Me.Hide()

    End Sub

    Private Sub btnAtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtras.Click

        bCerrarForm = True
        ' Retry asks the caller to go back to the previous step. The parameters are not copied
        ' from the spinners here.
        Me.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.Hide()

    End Sub

    Private Sub btnGrafico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrafico.Click

        If (fGrafi Is Nothing) OrElse (fGrafi.IsDisposed) Then
            ' A new window is requested when none exists or the last one was disposed. Otherwise
            ' the existing window just gets the current graph.
            fGrafi = frmGrafico.Instance(_miProyecto, eseGrafi)
        Else
            fGrafi.ElGrafico = eseGrafi
        End If
        Me.AddOwnedForm(fGrafi)
        fGrafi.Show(Me)

    End Sub

    Private Sub frmArmax_2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A close from the close box goes through the cancel path, so the result is Cancel. Any
        ' graph window is then closed along with the dialog.
        If bCerrarForm = False Then
            BAceptar_Click(BAceptar_0, New System.EventArgs())
        End If

        If fGrafi IsNot Nothing Then
            If Not fGrafi.IsDisposed Then
                fGrafi.Close()
                fGrafi = Nothing
            End If
        End If

    End Sub

    Private Sub frmArmax_2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Detectar el idioma de configuración de la aplicación
        sIdioma = funDeclara.IdiomaDeLaLibreria

        ' Establecer el idioma en los diferentes controles del formulario
        Establecer_Idioma()

        With Me
            ' Centres the form on the primary screen. Only X and Y are applied, so the zero width
            ' and height are ignored.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
        End With

        ' Replaces the resource text that Establecer_Idioma put in these boxes.
        txtDatos_1.Text = _miSerieInd.Nombre
        txtDatos_2.Text = _miSerieDep.Nombre
        txtDatos_1.ReadOnly = True
        txtDatos_2.ReadOnly = True

        txtNotas.Rtf = sTexto

        ' Minimum and Maximum are set before Value because a value outside the range would be
        ' rejected.
        NumericUpDown_1.Minimum = nTope1Min
        NumericUpDown_1.Maximum = nTope1Max
        NumericUpDown_1.Increment = 1
        NumericUpDown_1.Value = nParAuto
        NumericUpDown_1.Enabled = False
        NumericUpDown_2.Minimum = nTope2Min
        NumericUpDown_2.Maximum = nTope2Max
        NumericUpDown_2.Increment = 1
        NumericUpDown_2.Value = nParExte
        NumericUpDown_2.Enabled = False
        NumericUpDown_3.Minimum = nTope3Min
        NumericUpDown_3.Maximum = nTope3Max
        NumericUpDown_3.Increment = 1
        NumericUpDown_3.Value = nParMovi
        NumericUpDown_3.Enabled = False

        ' These lines override the Enabled = False set above, according to the step option.
        NumericUpDown_1.Enabled = (nOpc = 1)
        NumericUpDown_2.Enabled = (nOpc = 1)
        NumericUpDown_3.Enabled = (nOpc = 2)

        chkInfo_1.Visible = (nOpc = 2)

        If eseGrafi IsNot Nothing Then
            btnGrafico.Visible = True
        Else
            btnGrafico.Visible = False
        End If

        btnAtras.Visible = (nOpc = 2)

        ' Sets the accept button's initial state from whether both series are present.
        DaButi()

    End Sub

    ''' <summary>
    ''' Every spinner change re-runs DaButi, and with it the accept button's enabled state.
    ''' </summary>
    Private Sub NumericUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown_1.ValueChanged, NumericUpDown_2.ValueChanged, NumericUpDown_3.ValueChanged

        DaButi()

    End Sub

End Class
