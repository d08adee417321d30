#Region "Options"
Option Explicit On
Option Infer Off
#End Region

Public Class frmSeriesTempBDA
#Region " Código generado por el Diseñador de Windows Forms "
    Inherits braraZo.ctlFormRelleno

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub
#End Region
    'Form (FrmSeriesTempBDA)

    'DataManager
    Dim bMeMeto As Boolean, bCerrarForm As Boolean = False

    'PROPIEDADES PRIVADAS DEL FORMULARIO
    Private bTodoOK As Boolean = False
    Private sIdioma As String = "es-ES"
    Private Sub Establecer_Idioma()
        'Establece el idioma del formulario

        Try
            BAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR

        Catch
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub
    Public ReadOnly Property Tipos() As Integer
        'Devuelve los tipos elegidos
        'Para los checkbox, el valor devuelto es 1 si esta chequeado, 0 en caso
        'contrario.
        Get
            Dim iaux As Integer = 0

            ' One decimal digit per checkbox: chkTipoSer_3 gives units, chkTipoSer_2 tens,
            ' chkTipoSer_1 hundreds. With _1 and _2 ticked the result is 110, with none 0, so the
            ' range is 0 to 111.
            If chkTipoSer_3.Checked Then 'Pregunta la primera opcion:
                iaux = 1
            End If

            If chkTipoSer_2.Checked Then
                iaux = iaux + 10
            End If

            If chkTipoSer_1.Checked Then
                iaux = iaux + 100
            End If


            'Los Formatos que devuelve son:
            '
            ' 1: final de BDA + Extra (indica depuracion facil de BDA y extras)
            ' 110: evolucion temperaturas BDA detallado normal
            ' 0: nada de nada
            '

            Tipos = iaux
        End Get
    End Property
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim boton As System.Windows.Forms.Button
        boton = CType(sender, System.Windows.Forms.Button)
        ' Only index 1 gives OK; any other button gives Cancel.
        ' Set before DialogResult so FormClosing does not send the close through Cancel again.
        bCerrarForm = True
        Select Case funGene.funMisce.getIndex(boton.Name)
            Case 1 'Aceptar
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Case Else
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Select

        Me.Hide()
    End Sub
    Private Sub frmSeriesTempBDA_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the window without a button counts as Cancel.
        If Not bCerrarForm Then
            BAceptar_Click(BAceptar_0, New System.EventArgs)
        End If

    End Sub
    Private Sub frmSeriesTempBDA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        'Centra el formulario
        With Me

            ' Centres X; Y sits at 66% of the free height, e.g. screen 1080, form 300 gives
            ' CInt(780 * 0.66) = 515. Width and height 0 are ignored since only X and Y are
            ' specified.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, CInt((Screen.PrimaryScreen.Bounds.Height - Me.Height) * 0.66), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        End With

        ' Set before Establecer_Idioma so errors report the library's language.
        sIdioma = funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        chkTipoSer_1.Checked = True 'Seleccionar la primera opcion:

    End Sub

End Class
