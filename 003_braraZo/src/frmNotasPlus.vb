Imports funGene.funDeclara

Public Class frmNotasPlus
    Private _rectangulo As Rectangle ' tamaño donde se ve lo demás
    Private _rectanguloTexto As Rectangle ' tamaño dela caja texto
    Private miLista As List(Of String)

    Private nAltoBarTitu As Integer

    Private bMeMeto As Boolean 'Me Load frmNotas_Load
    Private bCerrarForm As Boolean

    Public Event MeCierro()

    ''' <summary>
    ''' lo que creas necesario
    ''' </summary>
    Public Property LaLista() As List(Of String)
        Get
            Return miLista
        End Get
        Set(ByVal value As List(Of String))
            miLista = value
            ' Enabled only for a list that exists and has at least one entry.
            cmdExport.Enabled = (Not miLista Is Nothing AndAlso miLista.Count > 0)
        End Set
    End Property


    ''' <summary>
    ''' el texto que se mostrará
    ''' </summary>
    Public Property Texto() As String
        Get
            Return CtlRichTextBoxPrint1.Rtf
        End Get
        Set(ByVal value As String)
            CtlRichTextBoxPrint1.Rtf = value
        End Set
    End Property


    ''' <summary>
    ''' se puede centralizar el texto heredado del systeminformation
    ''' </summary>
    Public Property Titulo() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property


    ''' <summary>
    ''' ventana en la que se mostrará
    ''' </summary>
    Public Property Ventana() As Rectangle
        Get
            Return _rectangulo
        End Get
        Set(ByVal value As Rectangle)
            ' Both sides must exceed 100 pixels. A smaller rectangle, such as 80 by 300, is
            ' ignored and the previous one stays.
            If value.Width > 100 And value.Height > 100 Then
                _rectangulo = value
                Me.Location = New Point(_rectangulo.X, _rectangulo.Y)
                Me.Size = New Size(_rectangulo.Width, _rectangulo.Height)
            End If
        End Set
    End Property


    ''' <summary>
    ''' el tamaño de la caja que contiene el texto
    ''' </summary>
    Public Property VentanaTexto() As Rectangle
        Get
            Return _rectanguloTexto
        End Get
        Set(ByVal value As Rectangle)
            ' Only width and height are kept. The box sits inside the scrolling picFondo, so a box
            ' larger than the window gets scroll bars.
            If value.Width > 100 And value.Height > 100 Then
                _rectanguloTexto.Width = value.Width
                _rectanguloTexto.Height = value.Height
                Me.panTexto.Size = New Size(_rectanguloTexto.Width, _rectanguloTexto.Height)
            End If
        End Set
    End Property


    Private Sub Establecer_Idioma()

        Try
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNotasPlus))

            ' This changes the UI culture of the whole calling thread, not only of this form.
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(IdiomaDeLaLibreria)

            Me.ToolTip1.SetToolTip(Me.cmdVolver, APLI_GENE_ITEM_VOLVER)
            Me.ToolTip1.SetToolTip(Me.cmdImprimir, APLI_GENE_AVISO200 & " [RTF]")
            Me.ToolTip1.SetToolTip(Me.cmdExport, APLI_GENE_ITEM_EXPORTAR & " [TAB]")
            Me.ToolTip1.SetToolTip(Me.cmdPrint, APLI_GENE_ITEM_IMPRIMIR)

        Catch ex As Exception

            'mensaje de error
            idiomaError(IdiomaDeLaLibreria)
        End Try

    End Sub

    ''' <summary>
    ''' restablece las dimensiones del cuadro texto
    ''' </summary>
    Public Function maximizarCuadroTexto() As Boolean

        ' Once docked, the panel fills picFondo and the size given through VentanaTexto no longer
        ' applies.
        panTexto.Dock = DockStyle.Fill


    End Function

    Private Sub cmdVolver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVolver.Click

        '// no bloqueamos el formulario simplemente lo escondemos
        DialogResult = Windows.Forms.DialogResult.OK
        bCerrarForm = True
        ' The form is hidden, not closed, so the caller can still read it or show it again.
        Me.Hide()


    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click

        Dim dobjDatos As New DataObject
        Dim sTexto As String
        Dim sRtf As String


        sRtf = CtlRichTextBoxPrint1.Rtf
        sTexto = CtlRichTextBoxPrint1.Text

        If sRtf.Length > 0 Then dobjDatos.SetData(DataFormats.Rtf, sRtf)
        If sTexto.Length > 0 Then dobjDatos.SetData(DataFormats.Text, sTexto)

        Clipboard.SetDataObject(dobjDatos)


    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click


        ' Copies only when the list holds three or more entries. Empty entries are skipped and
        ' each kept one ends in CRLF, so {"a", "", "b"} gives "a" CRLF "b" CRLF.
        If Not miLista Is Nothing AndAlso miLista.Count > 0 AndAlso LaLista.Count > 2 Then

            Try

                Dim sInforme As String
                Dim ll As String
                sInforme = ""
                For Each ll In LaLista
                    If ll <> "" Then sInforme = sInforme & ll & vbCrLf
                Next
                Clipboard.SetText(sInforme)

            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If

    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        Try
            CtlRichTextBoxPrint1.Print()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub frmNotas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Establecer_Idioma()
        ' Reapplies the stored rectangle so that a Ventana set before the form is shown also takes
        ' effect at load time. If Ventana was never set or every value was rejected, the designer
        ' location and size are kept.
        If Not _rectangulo.IsEmpty Then
            Me.Location = New Point(_rectangulo.X, _rectangulo.Y)
            Me.Size = New Size(_rectangulo.Width, _rectangulo.Height)
        End If
        ' Load time on a 24-hour clock, with day before month. It is set only here.
        Label1.Text = Format(Now, "HH:mm dd/MM/yyyy")
        bMeMeto = True

    End Sub
    Private Sub frmNotas_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

End Class
