' Shows a rich text note in a window and lets the user close it, copy its contents to the
' clipboard or print it. The caller sets the content as RTF, the title, the left panel width and
' the window bounds through the properties. Bounds passed in are checked, kept and applied at
' once, then applied again when the form loads. Loading also sets the thread's UI culture and the
' button tooltips.
Imports System.Windows.Forms
Imports funGene.funDeclara
Imports funGDI.funGDI
Imports funGDI.funRelleno
Imports System.Globalization

Public Class frmNotas
    '=================================================================
    '================= P R O P I E D A D E S ================
    '=================================================================
    Public Event MeCierro()
    ''' <summary>
    ''' Holds the last bounds accepted by Ventana. It stays empty until a value passes the size
    ''' check, which lets the load handler tell whether to override the designer layout.
    ''' </summary>
    Private _rectangulo As Rectangle

    ''' <summary>
    ''' Maps straight to the left panel's width, with no range check.
    ''' </summary>
    Public Property MargenIzda() As Integer
        Get
            Return panIzda.Width
        End Get
        Set(ByVal value As Integer)
            panIzda.Width = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes RTF markup rather than plain text, so callers must pass valid RTF.
    ''' </summary>
    Public Property Texto() As String
        Get
            Return CtlRichTextBoxPrint1.Rtf
        End Get
        Set(ByVal value As String)
            CtlRichTextBoxPrint1.Rtf = value
        End Set
    End Property

    Public Property Titulo() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

    Public Property Ventana() As Rectangle
        Get
            Return _rectangulo
        End Get
        Set(ByVal value As Rectangle)
            ' Both sides must exceed 100 pixels. For example, 300x80 is ignored, and the form and
            ' the stored bounds keep their previous values.
            If value.Width > 100 And value.Height > 100 Then
                _rectangulo = value
                Me.Location = New Point(_rectangulo.X, _rectangulo.Y)
                Me.Size = New Size(_rectangulo.Width, _rectangulo.Height)
            End If
        End Set
    End Property

    Private Sub Establecer_Idioma()
        Try
            Dim rm As New System.Resources.ResourceManager(GetType(frmNotas))
            ' This changes the UI culture of the whole current thread, not just this form. Any
            ' failure, such as an unknown culture name, is passed to idiomaError with that name.
            Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(IdiomaDeLaLibreria)
            ToolTip1.SetToolTip(Me.cmdVolver, APLI_GENE_ITEM_VOLVER)
            ToolTip1.SetToolTip(Me.cmdImprimir, APLI_GENE_AVISO200)
            ToolTip1.SetToolTip(Me.cmdPrint, APLI_GENE_ITEM_IMPRIMIR)
        Catch ex As Exception
            idiomaError(IdiomaDeLaLibreria)
        End Try
    End Sub

    Private Sub cmdVolver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVolver.Click
        Me.Close()
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Dim dataObject As New DataObject
        Dim rtfText As String
        Dim txtText As String

        rtfText = CtlRichTextBoxPrint1.Rtf
        txtText = CtlRichTextBoxPrint1.Text
        ' Each format is added only when it is non-empty, so paste targets get RTF, plain text or
        ' both. If both are empty, an empty object is still placed on the clipboard.
        If rtfText.Length > 0 Then
            dataObject.SetData(DataFormats.Rtf, rtfText)
        End If
        If txtText.Length > 0 Then
            dataObject.SetData(DataFormats.Text, txtText)
        End If
        Clipboard.SetDataObject(dataObject)
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            ' Any printing error is reported to the user.
            CtlRichTextBoxPrint1.Print()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmNotas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ShowInTaskbar = False
        Establecer_Idioma()
        ' The stored rectangle is applied again on load. If Ventana was never set or every value
        ' was rejected, the designer location and size are kept.
        If Not _rectangulo.IsEmpty Then
            Me.Location = New Point(_rectangulo.X, _rectangulo.Y)
            Me.Size = New Size(_rectangulo.Width, _rectangulo.Height)
        End If
    End Sub

    Private Sub frmNotas_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    End Sub

End Class
