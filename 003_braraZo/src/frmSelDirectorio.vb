''' <summary>
''' Lets the user pick a directory that must exist, starting from the path held by the clsArchivo
''' passed to the constructor. Load localises the captions, centres the form, locks the text box and
''' fills it with that path. The browse button can offer to create a missing folder before opening a
''' folder dialog, and it writes the chosen path back. DaButi enables Accept only while the text
''' names a directory. Accept, Cancel and the close box all end by setting DialogResult and hiding
''' the form, so the caller reads Directorio afterwards.
''' </summary>
Public Class frmSelDirectorio
  '
  Dim oArchivo As funGene.clsArchivo
  Dim bRestoreDirectory As Boolean
  Dim elTitulo As String
  Dim bMeMeto As Boolean
  ''' <summary>
  ''' Set by either button so that FormClosing does not run the cancel path a second time.
  ''' </summary>
  Dim bCerrarForm As Boolean = False
  '
  Dim elToolTip As ToolTip
  ''' <summary>
  ''' Default only; Load replaces it with the library language before Establecer_Idioma runs.
  ''' </summary>
  Dim sIdioma As String = "es-ES"
  '
  '
  Private Sub Establecer_Idioma()
    '
    Try

      BAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
      BAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR

      Me.elToolTip.SetToolTip(Me.BAceptar_1, funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR)
      Me.elToolTip.SetToolTip(Me.BAceptar_0, funGene.funDeclara.APLI_GENE_ITEM_CANCELAR)
      '
      Dim resources As New System.Resources.ResourceManager(GetType(frmSelDirectorio))
      ' The culture is set before GetString so that "titulo" resolves in that language; this
      ' changes the UI culture of the whole thread.
      System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

      Me.Text = resources.GetString("titulo")


    Catch ex As Exception
      funGene.funDeclara.idiomaError(sIdioma)
    End Try
    '
  End Sub

  Public ReadOnly Property Directorio() As String
    Get
      Directorio = txtBuscar_1.Text
    End Get
  End Property
  Public Sub New(ByVal oCadena As funGene.clsArchivo, ByVal sTitulo As String, ByVal RestoreDirectory As Boolean)
    '
    InitializeComponent()
    '
    oArchivo = oCadena
    bRestoreDirectory = RestoreDirectory
    elTitulo = sTitulo
    '
  End Sub
  Public Function DaButi() As Boolean
    Dim bButi As Boolean = False
    DaButi = bButi

    ' An empty result from buscaDir counts as no such directory.
    If txtBuscar_1.Text = "" OrElse funGene.funGene.buscaDir(txtBuscar_1.Text, FileAttribute.Directory) = "" Then
      bButi = False
    Else
      bButi = True

    End If
    BAceptar_1.Enabled = bButi

    DaButi = bButi

  End Function
  Private Sub iniFormu()
    '
    lblDatos_1.Text = elTitulo
    txtBuscar_1.Text = oArchivo.PathArchivo()

  End Sub
  Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
    '
    Dim Index As Integer
    Dim cbAceptar As Button = CType(sender, Button)
    Dim bButi As Boolean
    ' The index comes from the button name: 1 is Accept, and any other value is handled as Cancel.
    Index = funGene.funMisce.getIndex(cbAceptar.Name)

    bButi = True
    If Index = 1 Then

            bButi = DaButi()
            If Not bButi Then
                ' An invalid path skips Hide and leaves the form open with Accept disabled.
                GoTo SalirdeAcet
            End If

            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else

            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        End If


    Me.Hide()
SalirdeAcet:
  End Sub
  Private Sub cmdBuscar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuscar_1.Click

    Dim dir2, Act As String
    Dim result As System.Windows.Forms.DialogResult
    '
    dir2 = oArchivo.PathArchivo()

    Dim dlg As FolderBrowserDialog
    Dim Satisfecho As DialogResult

    ' The current directory is saved because the folder dialog may change it; it is restored later
    ' only when bRestoreDirectory is set.
    Act = CurDir()
    Satisfecho = DialogResult.OK

    dlg = New FolderBrowserDialog

    If funGene.funGene.buscaDir(dir2, FileAttribute.Directory) = "" Then
      Satisfecho = MessageBox.Show(funGene.funDeclara.APLI_GENE_AVISO113 & vbNewLine & dir2, funGene.funDeclara.APLI_GENE_AVISO0, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
      If Satisfecho = DialogResult.Yes Then
        My.Computer.FileSystem.CreateDirectory(dir2)
      Else
        ' Declining creation falls back to the parent folder, e.g. "C:\Datos\Nuevo" gives
        ' "C:\Datos", and "C:\Datos\Nuevo\" also gives "C:\Datos".
        dir2 = dir2.TrimEnd("\"c)
        dir2 = dir2.Substring(0, dir2.LastIndexOf("\"))
      End If
    End If

    ' After a Yes answer the new folder is used without the dialog; otherwise Satisfecho is OK or
    ' No and the dialog opens.
    If Satisfecho <> DialogResult.Yes Then

      With dlg
        .Description = elTitulo
        .ShowNewFolderButton = True

        .SelectedPath = dir2

        result = .ShowDialog()

        ' Cancel or an empty selection leaves dir2 empty, so the DaButi call at the end disables
        ' Accept.
        If (result = DialogResult.Cancel) Then
          dir2 = ""
        ElseIf result <> DialogResult.OK Or .SelectedPath = "" Then
          dir2 = ""
        Else
          dir2 = .SelectedPath

        End If
      End With

    End If

    dlg.Dispose()

    If dir2.Length > 0 Then
      ' A trailing backslash is added, so "C:\Datos" becomes "C:\Datos\".
      If dir2.Substring(dir2.Length - 1, 1) <> "\" Then
        dir2 = dir2 & "\"
      End If
    End If
    '
    txtBuscar_1.Text = dir2
    '
    If bRestoreDirectory Then
      ChDir(Act)
    End If
    '
    DaButi()
    '
  End Sub
  Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    If bCerrarForm = False Then
      ' Closing the window any other way is treated as a Cancel click.
      BAceptar_Click(Me.BAceptar_0, New System.EventArgs())
    End If

  End Sub
  Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    elToolTip = New System.Windows.Forms.ToolTip()
    '
    sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
    Establecer_Idioma()
    '
    With Me
      ' Only Location is applied, so the zero sizes are ignored; a 1920-wide screen and a 400-wide
      ' form give x = 760.
      .SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
    End With
    '
    txtBuscar_1.ReadOnly = True
    txtBuscar_1.BackColor = System.Drawing.SystemColors.Info
    iniFormu()
    bMeMeto = True
    DaButi()
  End Sub
End Class
