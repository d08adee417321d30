''' <summary>
''' A progress window that a long-running caller drives through its properties: it sets the caption,
''' notice text, bar label and bar position, and polls CortaYa to see whether the user pressed
''' Cancel. The Cancel button only raises that flag and does not close anything. The FormClosing
''' handler refuses every close until cerrarMe has set bCerrarForm, so the caller must call cerrarMe
''' to dismiss the window.
''' </summary>
Public Class frmBarraProgreso
    Private sTitulo As String
    Private sAviso As String
    Private sAvance As String
    Private nAvance As Integer
    Private misImagenes As New ArrayList
    Private bConTimer As Boolean = True
    Private bCortaYa As Boolean = False
    ''' <summary>
    ''' Stays False until cerrarMe runs, so the user closing the window by the title bar or keyboard
    ''' is cancelled.
    ''' </summary>
    Private bCerrarForm As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Cursor = Cursors.WaitCursor
        Establecer_Idioma()

    End Sub

    Public Sub cerrarMe()
        ' Must be set before Close, or FormClosing would cancel this close too.
        bCerrarForm = True
        Me.BAceptar_0.Enabled = False
        Me.Close()
    End Sub

    Private Sub Establecer_Idioma()
        ' Only "en-US" gets the English caption; any other language setting falls back to Spanish.
        Select Case funGene.funDeclara.IdiomaDeLaLibreria
            Case "en-US"
                Me.Text = "Progress Bar"
            Case Else
                Me.Text = "Barra de progreso"
        End Select
        BAceptar_0.Text = funGene.funDeclara.APLI_GENE_ITEM_CANCELAR
        Me.lblAviso.Text = funGene.funDeclara.APLI_GENE_AVISO97 & "..."
    End Sub


    Private Sub BAceptar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click
        ' Only records the request; the caller has to poll CortaYa and then call cerrarMe itself.
        bCortaYa = True
    End Sub

    Private Sub frmBarraProgreso_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = Not bCerrarForm
    End Sub

    Private Sub frmBarraProgreso_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.ShowInTaskbar = False
        Me.TopMost = True
        ' Centres horizontally and puts the top at three quarters of the spare height; for
        ' example, a 1080-pixel screen and a 200-pixel form give a top of 660.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, CInt((Screen.PrimaryScreen.Bounds.Height - Me.Height) * 0.75), 0, 0, BoundsSpecified.Location)
        Me.Timer1.Enabled = bConTimer
        Me.Timer1.Interval = 10
        ' Clears any cancel request set before the window was loaded.
        bCortaYa = False
    End Sub

    Private Sub frmBarraProgreso_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    Public Property Titulo() As String
        Get
            Return sTitulo
        End Get
        Set(ByVal Valor As String)
            sTitulo = Valor
            ' Replaces the language-based caption set in the constructor.
            Text = sTitulo
        End Set
    End Property
    Public Property BarraRotulo() As String
        Get
            Return sAvance
        End Get
        Set(ByVal Valor As String)
            sAvance = Valor
            CtlXpProgressBar1.Text = sAvance
        End Set
    End Property
    Public Property BarraAvance() As Integer
        Get
            Return nAvance
        End Get
        Set(ByVal Valor As Integer)
            nAvance = Valor
            ' The value is passed on as given, with no range check here.
            CtlXpProgressBar1.Position = nAvance
        End Set
    End Property
    Public Property Aviso() As String
        Get
            Return sAviso
        End Get
        Set(ByVal Valor As String)
            sAviso = Valor
            lblAviso.Text = sAviso
        End Set
    End Property
    Public Property MiCursor() As Cursor
        Get
            Return Me.Cursor
        End Get
        Set(ByVal value As Cursor)
            ' If the assignment throws, the wait cursor is kept instead.
            Try
                Me.Cursor = value
            Catch ex As Exception
                Me.Cursor = Cursors.WaitCursor
            End Try
        End Set
    End Property


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    End Sub

    Public Property CortaYa() As Boolean
        Get
            Return bCortaYa
        End Get
        Set(ByVal value As Boolean)
            bCortaYa = value
        End Set
    End Property
End Class
