' Runs a modal dialog that lets the user pick a file to open or save, or a folder, and hands back
' the chosen clsArchivo through Archivo. The constructors pick a working folder and store the
' incoming file object and the operation mode. Load links the designer controls into the
' txtBuscar, cmdBuscar and picDesde arrays, which the handlers then index. The browse button
' updates oArchivo and the text box. The two bottom buttons set bCerrarForm and a DialogResult
' before closing. Closing is refused whenever bCerrarForm is still False.
#Region "miImports"
Imports System.ComponentModel
Imports funGene
Imports funGene.funDeclara
Imports funGene.funGene
Imports funGene.funMisce
Imports funGene.funExtensiones
#End Region
Public Class frmArchivo
    Inherits ctlFormRelleno
    Private dirTrabajo As String
    ''' <summary>
    ''' Each array is filled only in Load, so handlers that index them depend on Load having run
    ''' first.
    ''' </summary>
    Private txtBuscar(0) As TextBox
    Private cmdBuscar(0) As Button
    Private picDesde(1) As Panel

    Private oArchivo As clsArchivo
    Private bRestoreDirectory As Boolean
    Private nTipoOperacion As Integer   ' 0 - Abrir, 1 - Guardar como..., 2 - Carpeta
    Private bCerrarForm As Boolean = False

#Region "Construct"
    Public Sub New(ByVal _dirTrabajo As String, Optional ByVal _dirAlternativo As String = "")
        MyBase.New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Fallback order for the working folder: the given folder, then the alternative, then the
        ' current directory. For example, if only _dirAlternativo exists on disk, it is used.
        If buscaDir(_dirTrabajo, vbDirectory) <> "" Then
            dirTrabajo = _dirTrabajo
        ElseIf _dirAlternativo <> "" AndAlso buscaDir(_dirAlternativo, vbDirectory) <> "" Then
            dirTrabajo = _dirAlternativo
        Else
            dirTrabajo = dirActual()
        End If
    End Sub
    Public Sub New(ByRef oCadena As clsArchivo, ByVal RestoreDirectory As Boolean, ByVal Opcion As Integer, Optional ByVal _dirAlternativo As String = "")
        ' The file's full name is tried as the working folder, with the same fallbacks as the
        ' other constructor.
        Me.New(oCadena.NombreCompleto, _dirAlternativo)
        oArchivo = oCadena
        Me.bRestoreDirectory = RestoreDirectory
        Me.nTipoOperacion = Opcion
    End Sub
#End Region
#Region "funciones"
    ''' <summary>
    ''' An empty text box turns the accept button into a plain cancel and the cancel button into a
    ''' cancel-all. This matches BAceptar_0_Click, which returns Abort in that case.
    ''' </summary>
    Private Sub RenomBoton()
        If Trim(txtBuscar(0).Text) = "" Then
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_CANCELAR
            BAceptar_0.Text = APLI_GENE_ITEM_CANCELAR & " &" & ToUpperFirst(APLI_GENE_ITEM_TODO)
        Else
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
        End If
    End Sub
#End Region
#Region "Propiedades"
    Public ReadOnly Property Archivo() As clsArchivo
        Get
            Archivo = oArchivo
        End Get
    End Property

#End Region
#Region "Eventos"
    Private Sub BAceptar_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click
        bCerrarForm = True
        ' Abort lets the caller tell "cancel all" (nothing chosen) apart from an ordinary cancel.
        If Trim(txtBuscar(0).Text) = "" Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Close()
    End Sub
    Private Sub BAceptar_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click
        Dim sCadVaria As String

        bCerrarForm = True
        ' Cancel is the default, so a missing file or folder, or a swallowed exception, still
        ' closes the dialog with Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Try
            Select Case nTipoOperacion
                Case 0  ' Leer, por lo tanto ha de existir
                    ' In open mode, OK is only given when the lookup finds the file.
                    sCadVaria = buscaDir(oArchivo.NombreCompleto, FileAttribute.Normal)
                    If sCadVaria <> "" Then
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK ' El botón Aceptar se llama Abrir
                    End If
                Case 1  ' Grabar, por lo tanto no es necesario que exista, ya sobreescribiremos
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK ' El botón Aceptar se llama Guardar
                Case 2
                    ' In folder mode, the folder held in PathBarra must be found as a directory.
                    sCadVaria = buscaDir(oArchivo.PathBarra, FileAttribute.Directory)
                    If sCadVaria <> "" Then
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK ' Guardar el path
                    End If
            End Select
        Catch ex As Exception

        End Try

        Close()
    End Sub
    Private Sub cmdBuscar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuscar_0.Click
        Dim cmdSender As Button = CType(eventSender, Button)
        ' The index taken from the button's name selects the text box paired with that button.
        Dim Index As Integer = getIndex(cmdSender.Name)
        Dim sCadVaria As String
        Dim oDialF As FolderBrowserDialog
        Dim miResult As DialogResult
        Dim oArchTemp As clsArchivo

        Select Case nTipoOperacion
            Case 0, 1
                Dim bAbrir As Boolean = nTipoOperacion = 0
                ' Browsing starts in the file's own folder when that folder exists and is not
                ' empty; otherwise it starts in dirTrabajo.
                If buscaDir(oArchivo.PathArchivo, FileAttribute.Directory) = "" OrElse oArchivo.PathArchivo = "" Then
                    sCadVaria = dirTrabajo
                Else
                    sCadVaria = oArchivo.PathArchivo
                End If

                ' Only the first element of the result is used. An empty NombreCompleto means the
                ' user chose nothing, and oArchivo is left unchanged.
                oArchTemp = buscaArchivo(bAbrir, APLI_GENE_AVISO103 & "...", sCadVaria, oArchivo.NombreArchivoExtension, oArchivo.ExtensionArchivo, oArchivo.Filtro, 0, False)(0)
                If oArchTemp.NombreCompleto <> "" Then
                    ' A clone is stored, so oArchivo does not share state with the temporary
                    ' object.
                    oArchivo = oArchTemp.clonaClase
                    txtBuscar(Index).Text = oArchivo.NombreCompleto
                    RenomBoton()
                    oArchTemp = Nothing
                End If
            Case 2
                oDialF = New FolderBrowserDialog
                Try
                    ' The current directory is saved before the dialog, so it can be put back when
                    ' bRestoreDirectory is set.
                    sCadVaria = CurDir()
                    oDialF.Description = APLI_GENE_AVISO104 & "..."
                    oDialF.ShowNewFolderButton = False
                    oDialF.RootFolder = Environment.SpecialFolder.MyComputer
                    miResult = oDialF.ShowDialog(Me)
                    ' Cancel, any result other than OK, or an empty path returns early and leaves
                    ' oArchivo untouched. The Finally block still disposes the dialog.
                    If miResult = DialogResult.Cancel Then : Return
                    Else
                        If miResult <> DialogResult.OK Or oDialF.SelectedPath = "" Then : Return
                        End If
                    End If

                    If bRestoreDirectory Then
                        ChDir(sCadVaria)
                    End If

                    ' In folder mode, the selected folder is stored as the file object's full
                    ' name.
                    oArchivo.NombreCompleto = oDialF.SelectedPath
                    txtBuscar(Index).Text = oArchivo.NombreCompleto
                    RenomBoton()
                Finally
                    oDialF.Dispose()
                End Try
        End Select
    End Sub
    Private Sub frmArchivo_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        RenomBoton()
    End Sub
    Private Sub frmArchivo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Blocks every close except one started by the two bottom buttons, which set bCerrarForm
        ' first.
        e.Cancel = Not bCerrarForm
    End Sub
    Private Sub frmArchivo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Centres the form on the primary screen. For example, a 400-pixel-wide form on a
        ' 1920-pixel screen gets Left = 760.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        Me.Text = APLI_GENE_AVISO105 & " " & oArchivo.NombreCompleto
        Select Case nTipoOperacion
            Case 0, 1
                Me.lblDatos_0.Text = APLI_GENE_ITEM_ARCHIVO
                Me.lblAviso.Text = APLI_GENE_AVISO106 & " """ & oArchivo.NombreArchivo & "." & oArchivo.ExtensionArchivo & """"
            Case 2
                Me.lblDatos_0.Text = APLI_GENE_ITEM_CARPETA
                Me.lblAviso.Text = APLI_GENE_AVISO107 & " """ & oArchivo.NombreCompleto & """"
            Case Else
                Me.lblDatos_0.Text = ""
                Me.lblAviso.Text = ""
        End Select
        ' Centres the notice label horizontally inside the form.
        Me.lblAviso.Left = (Me.Width - Me.lblAviso.Width) \ 2

        Me.txtBuscar(0) = Me.txtBuscar_0
        Me.cmdBuscar(0) = Me.cmdBuscar_0

        Me.picDesde(0) = Me.picDesde_0
    End Sub
#End Region
End Class
