' Builds the curve-number form in one of two modes and fills its captions in the library language.
' The constructor stores the mode flag first, because both the text setup and the label loading
' read it, and the background is painted last. Establecer_Idioma switches the thread's UI culture,
' then pulls every caption from the form's resources. It picks keys ending in _NC or _UE by mode,
' while shared captions use the same key in both modes. Any failure in that setup is handed to
' idiomaError.
Imports System.Threading
Imports System.Globalization
Imports System.Resources
Imports funGene.funDeclara
Imports funSuiteCH.declara_variables
Imports funGDI.funComunGDI

Partial Public Class frmNumCurva
    Inherits braraZo.ctlFormRelleno

    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Visual Basic array bounds are inclusive, so this holds 84 labels, indexes 0 to 83.
    ''' </summary>
    Private aLabel(83) As System.Windows.Forms.Label
    Public ReadOnly Property Parametro() As Integer
        Get
            Return nNC
        End Get
    End Property
    Private WithEvents fNotas As braraZo.frmNotas

    '------------------------------------------------
#Region "Carga de codigos y descripcciones."


#End Region
    '--------------------------------------
#Region "Inicios."
    Public Sub New(ByVal bNumeroCurva As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _soyNumCurva = bNumeroCurva

        Establecer_Idioma()
        cargaLabel(_soyNumCurva)
        pintaFondo()
    End Sub
#End Region
    Private sTexto As String = ""
    Private sTituNotas As String = ""
    Private Sub Establecer_Idioma()
        Try
            ' The leading ampersand turns the first letter of each caption into a keyboard access
            ' key.
            BAceptar_1.Text = "&" + APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" + APLI_GENE_ITEM_CANCELAR
            sTexto = cargaRollo(IdiomaDeLaLibreria)
            Dim objResources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNumCurva))
            ' GetString without a culture argument reads CurrentUICulture at the moment of each
            ' call, so this assignment must come before every lookup below; it also stays in force
            ' on the calling thread after the form is built.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(IdiomaDeLaLibreria)
            If _soyNumCurva = True Then
                Me.Text = objResources.GetString("titulo_NC")
                Me.lblNota_1.Text = objResources.GetString("rotu3_NC")
                Me.lblRotulo_1.Text = objResources.GetString("rotu1_NC")
            Else
                Me.Text = objResources.GetString("titulo_UE")
                Me.lblNota_1.Text = objResources.GetString("rotu3_UE")
                Me.lblRotulo_1.Text = objResources.GetString("rotu1_UE")
            End If
            Me.lblTitu_1.Text = objResources.GetString("titulo1")
            Me.lblTitu_2.Text = objResources.GetString("titulo2")
            Me.lblTitu_3.Text = objResources.GetString("titulo3")
            ' The four slope labels share one resource string.
            lblPend_17.Text = objResources.GetString("rotu2")
            lblPend_18.Text = objResources.GetString("rotu2")
            lblPend_19.Text = objResources.GetString("rotu2")
            lblPend_20.Text = objResources.GetString("rotu2")

            lblUso_01.Text = objResources.GetString("suelo01")
            lblUso_03.Text = objResources.GetString("suelo03")
            lblUso_05.Text = objResources.GetString("suelo05")
            lblUso_07.Text = objResources.GetString("suelo07")
            lblUso_09.Text = objResources.GetString("suelo09")
            lblUso_11.Text = objResources.GetString("suelo11")
            lblUso_13.Text = objResources.GetString("suelo13")
            lblUso_15.Text = objResources.GetString("suelo15")
            lblUso_17.Text = objResources.GetString("suelo17")
            lblUso_18.Text = objResources.GetString("suelo18")
            lblUso_19.Text = objResources.GetString("suelo19")
            lblUso_20.Text = objResources.GetString("suelo20")
            lblUso_21.Text = objResources.GetString("suelo21")
            lblUso_23.Text = objResources.GetString("suelo23")
            ' Stored for later use as the notes title rather than assigned to a control here.
            sTituNotas = objResources.GetString("notas1")


        Catch
            ' Texts assigned before the failure, such as the button captions, are kept.
            idiomaError(IdiomaDeLaLibreria)
        End Try
    End Sub

End Class
