' A modal dialog that lets the user pick a date under a caption, shown in a given custom format.
' The constructor only stores the caption, start date and format. Load then sets the language,
' centres the window and copies those values into the controls. Both buttons go through one
' handler, which sets DialogResult and hides the form. Any other close is sent down the cancel
' path, and the caller reads the chosen date from Fecha.
Imports funGene.funDeclara
Public Class frmSelFecha
    Inherits braraZo.ctlFormRelleno
    Private elTitulo As String
    Private laFecha As Date
    Private formatoFecha As String
    Private bMeMeto As Boolean
    ''' <summary>
    ''' True once a button has handled the close, so FormClosing knows not to run the cancel path.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private elToolTip As ToolTip
    ''' <summary>
    ''' Load replaces this default with the library's language before Establecer_Idioma runs.
    ''' </summary>
    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Me.elToolTip.SetToolTip(Me.BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            Me.elToolTip.SetToolTip(Me.BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim rm = New System.Resources.ResourceManager(GetType(frmSelFecha))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            ' GetString without a culture argument uses CurrentUICulture at the time of the call,
            ' so the title follows the culture set just above.
            Me.Text = rm.GetString("titulo")
        Catch
            ' Any failure, such as an unknown culture name, goes to idiomaError with the culture
            ' name.
            Call idiomaError(sIdioma)
        End Try
    End Sub

    Public ReadOnly Property Fecha() As Date
        Get
            ' Reads the picker live, so after OK it holds whatever the user chose.
            Return Me.DateTimePicker_1.Value
        End Get
    End Property

    Public Sub New(ByVal sTitulo As String, ByVal Fecha As Date, ByVal elFormato As String)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        elTitulo = sTitulo
        laFecha = Fecha
        formatoFecha = elFormato
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub
    Public Function DaButi() As Boolean
        DaButi = True
        ' Returns True and enables accept; the click handler reads a False result as a veto on
        ' closing.
        Me.BAceptar_1.Enabled = DaButi
    End Function
    Private Sub iniFormu()
        'rellena los textos con lo q tiene que ir
        lblDatos_1.Text = elTitulo
        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = formatoFecha
        DateTimePicker_1.Value = laFecha
    End Sub
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim Cancelar As Boolean
        Dim Index As Integer
        Dim eventSender As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        ' Index comes from the button name: 1 is the accept path, and any other value cancels.
        Index = funGene.funMisce.getIndex(eventSender.Name)
        Cancelar = True
        If Index = 1 Then
            Cancelar = DaButi()
            If Not Cancelar Then Exit Sub
            ' Set before DialogResult so that FormClosing does not run the cancel path a second time.
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()
    End Sub
    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not bCerrarForm Then
            ' For example, the title-bar close button passes the cancel button as sender, so
            ' DialogResult becomes Cancel.
            Call BAceptar_Click(Me.BAceptar_0, New System.EventArgs())
        End If
    End Sub
    Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Al iniciar el formulario centramos el formulario
        Me.elToolTip = New System.Windows.Forms.ToolTip()
        sIdioma = IdiomaDeLaLibreria
        Call Establecer_Idioma()
        ' Only X and Y change. On a screen 1920 wide with a form 400 wide, X = (1920 - 400) \ 2 =
        ' 760.
        Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        ' The picker's Value must lie within MinDate and MaxDate, or setting it throws.
        iniFormu()
        bMeMeto = True
        Call DaButi()
    End Sub
End Class
