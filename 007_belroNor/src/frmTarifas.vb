' Edits a tariff file holding 18 Baja values, 18 Alta values, four reactive values and two text
' fields, and writes them back encrypted. On Load the file goes through leeArchiTarifas. Its
' result picks the layout iniFormu uses to fill the boxes from shared arrays. GrabaCadena rebuilds
' one pipe-separated string from the boxes and overwrites the file named by _archivoTarifas. The
' modificado flag is set by key presses and user edits, and it drives the save prompts shown
' before closing or opening another file. Open and Save As replace _archivoTarifas and raise
' CambiaFicheroTarifas; Instance reuses a live form rather than building another.
Partial Public Class frmTarifas
    ''' <summary>
    ''' Raised with 1 by the help button; what the number selects is left to the handler.
    ''' </summary>
    Public Delegate Sub MuestraAyudaEventHandler(ByVal nLoQue As Integer)
    Public Event MuestraAyuda As MuestraAyudaEventHandler

    ''' <summary>
    ''' Raised after Open loads a new file and after Save As writes one, carrying the form's current
    ''' file object.
    ''' </summary>
    Public Delegate Sub CambiaFicheroTarifasEventHandler(ByVal elFicheroTarifas As funGene.clsArchivo)
    Public Event CambiaFicheroTarifas As CambiaFicheroTarifasEventHandler

    ''' <summary>
    ''' Form handed out by Instance; it is replaced only once the previous one is disposed.
    ''' </summary>
    Private Shared ChildInstance As frmTarifas = Nothing
    ''' <summary>
    ''' True once the user has edited a box; cleared after each save. Read by the three save
    ''' prompts.
    ''' </summary>
    Private modificado As Boolean = False
    ''' <summary>
    ''' Six decimals with digit grouping; 1234.5 shows as "1,234.500000" in a point-decimal culture,
    ''' with marks following the current culture.
    ''' </summary>
    Private sFormato As String = "#,###,##0.000000"
    ''' <summary>
    ''' Page setup from the preview dialog; Nothing until a preview first closes with OK, then
    ''' passed back in on the next preview.
    ''' </summary>
    Private PageSettingsImagen As Drawing.Printing.PageSettings
    ''' <summary>
    ''' File read on Load and written by GrabaCadena; Open and Save As swap it.
    ''' </summary>
    Private _archivoTarifas As funGene.clsArchivo

    ''' <summary>
    ''' The form keeps the result of clonaClase, not the passed object, and saves go to that held
    ''' object's NombreCompleto.
    ''' </summary>
    Public Sub New(lasTarifas As funGene.clsArchivo)
        Call InitializeComponent()
        _archivoTarifas = lasTarifas.clonaClase()
    End Sub

    ''' <summary>
    ''' When a live form exists, lasTarifas is ignored: that form, still pointing at its own file,
    ''' is brought forward and returned.
    ''' </summary>
    Public Shared Function Instance(lasTarifas As funGene.clsArchivo) As frmTarifas
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmTarifas(lasTarifas)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
    ''' <summary>
    ''' Get returns the held object itself while Set stores the clone; setting it neither reloads
    ''' the boxes nor changes lblArchivo.
    ''' </summary>
    Public Property ArchivoTarifas() As funGene.clsArchivo
        Get
            Return _archivoTarifas
        End Get
        Set(ByVal value As funGene.clsArchivo)
            _archivoTarifas = value.clonaClase
        End Set
    End Property
    ''' <summary>
    ''' Layout: "version 3.3" immediately followed by txtDatos_0 with no separator, then 18 Baja, 18
    ''' Alta and four reactive values and txtDatos_3, each ending in "|", then "@@@". For txtDatos_0
    ''' "Tarifa A" the string starts "version 3.3Tarifa A|" and holds 42 pipe-ended fields before
    ''' the marker.
    ''' </summary>
    Private Sub GrabaCadena()
        Dim cadenaFinal As String = "version 3.3"
        cadenaFinal = cadenaFinal & Trim(txtDatos_0.Text) & "|"

        Dim i As Integer
        Dim nombre As String = "txtTarifaBaja_"
        ' Boxes are found by name inside panFondo, Panel_31; a box renamed or moved out of that
        ' panel makes the lookup return Nothing and the .Text access throw. The hidden boxes 321
        ' and 323 are still written.
        For i = 311 To 328
            cadenaFinal = cadenaFinal & funGene.funCadenas.CambiaComita2(CType(Me.Controls("panFondo").Controls("Panel_31").Controls(nombre & i.ToString), System.Windows.Forms.TextBox).Text) & "|"
        Next i
        nombre = "txtTarifaAlta_"
        For i = 311 To 328
            cadenaFinal = cadenaFinal & funGene.funCadenas.CambiaComita2(CType(Me.Controls("panFondo").Controls("Panel_32").Controls(nombre & i.ToString), System.Windows.Forms.TextBox).Text) & "|"
        Next i
        ' Reactive values go out in order 311 to 314, matching TarTotalReactiva indexes 0 to 3 on
        ' load.
        cadenaFinal = cadenaFinal & funGene.funCadenas.CambiaComita2(txtReactiva_311.Text) & "|"
        cadenaFinal = cadenaFinal & funGene.funCadenas.CambiaComita2(txtReactiva_312.Text) & "|"
        cadenaFinal = cadenaFinal & funGene.funCadenas.CambiaComita2(txtReactiva_313.Text) & "|"
        cadenaFinal = cadenaFinal & funGene.funCadenas.CambiaComita2(txtReactiva_314.Text) & "|"
        cadenaFinal = cadenaFinal & Trim(txtDatos_3.Text) & "|"
        cadenaFinal = cadenaFinal & "@@@"
        ' The encrypted text, not the plain string, reaches the disk; reading it back needs the
        ' same key and mode argument 1.
        cadenaFinal = funGene.funGene.EncryptString("ENCRYPTION_KEY_PLACEHOLDER", cadenaFinal, 1)
        ' False makes the writer overwrite the file; text uses Encoding.Default. There is no Try,
        ' so a failure to open the path propagates to the calling handler, and modificado is then
        ' never cleared.
        Dim f As New System.IO.StreamWriter(_archivoTarifas.NombreCompleto, False, System.Text.Encoding.Default)
        f.Write(cadenaFinal)
        f.Close()

    End Sub
    ''' <summary>
    ''' Fills the boxes from TarTotalBaja, TarTotalAlta, TarTotalReactiva and aTextoAuxi (indexes 0
    ''' and 5), with nVersion choosing the layout; 0 leaves the boxes and lblArchivo untouched.
    ''' </summary>
    Public Sub iniFormu(nVersion As Integer)
        If nVersion = 0 Then Exit Sub
        lblArchivo.Text = _archivoTarifas.NombreCompleto
        ' From 320 on, array index i - 311 maps straight to box i, e.g. TarTotalBaja(4) goes to
        ' txtTarifaBaja_315; these 36 values are copied as stored, without sFormato.
        If nVersion >= 320 Then
            Me.txtDatos_0.Text = funGene.funCadenas.CambiaComita2(aTextoAuxi(0))

            Dim i As Integer
            Dim nombre As String = "txtTarifaBaja_"
            For i = 311 To 328
                CType(Me.Controls("panFondo").Controls("Panel_31").Controls(nombre & i.ToString), System.Windows.Forms.TextBox).Text = TarTotalBaja(i - 311)
            Next i
            nombre = "txtTarifaAlta_"
            For i = 311 To 328
                CType(Me.Controls("panFondo").Controls("Panel_32").Controls(nombre & i.ToString), System.Windows.Forms.TextBox).Text = TarTotalAlta(i - 311)
            Next i
            ' Reactive values pass through Single and sFormato in both layouts, so they show six
            ' decimals right after loading.
            Me.txtReactiva_311.Text = Format(CSng(TarTotalReactiva(0)), sFormato)
            Me.txtReactiva_312.Text = Format(CSng(TarTotalReactiva(1)), sFormato)
            Me.txtReactiva_313.Text = Format(CSng(TarTotalReactiva(2)), sFormato)
            Me.txtReactiva_314.Text = Format(CSng(TarTotalReactiva(3)), sFormato)

            Me.txtDatos_3.Text = aTextoAuxi(5)
        Else
            Me.txtDatos_0.Text = funGene.funCadenas.CambiaComita2(aTextoAuxi(0))

            ' Baja boxes 315-318, 323 and 324 get no source value here and are set to "0"; the
            ' other twelve take indexes 0-11 in the order 311, 312, 313, 321, 314, 322, 319, 325,
            ' 327, 320, 326, 328.
            Me.txtTarifaBaja_311.Text = Format(CSng(TarTotalBaja(0)), sFormato)
            Me.txtTarifaBaja_312.Text = Format(CSng(TarTotalBaja(1)), sFormato)
            Me.txtTarifaBaja_313.Text = Format(CSng(TarTotalBaja(2)), sFormato)
            Me.txtTarifaBaja_321.Text = Format(CSng(TarTotalBaja(3)), sFormato)
            Me.txtTarifaBaja_314.Text = Format(CSng(TarTotalBaja(4)), sFormato)
            Me.txtTarifaBaja_322.Text = Format(CSng(TarTotalBaja(5)), sFormato)
            Me.txtTarifaBaja_315.Text = "0"
            Me.txtTarifaBaja_316.Text = "0"
            Me.txtTarifaBaja_317.Text = "0"
            Me.txtTarifaBaja_323.Text = "0"
            Me.txtTarifaBaja_318.Text = "0"
            Me.txtTarifaBaja_324.Text = "0"
            Me.txtTarifaBaja_319.Text = Format(CSng(TarTotalBaja(6)), sFormato)
            Me.txtTarifaBaja_325.Text = Format(CSng(TarTotalBaja(7)), sFormato)
            Me.txtTarifaBaja_327.Text = Format(CSng(TarTotalBaja(8)), sFormato)
            Me.txtTarifaBaja_320.Text = Format(CSng(TarTotalBaja(9)), sFormato)
            Me.txtTarifaBaja_326.Text = Format(CSng(TarTotalBaja(10)), sFormato)
            Me.txtTarifaBaja_328.Text = Format(CSng(TarTotalBaja(11)), sFormato)
            ' Alta indexes 0-8 fill 311, 315, 319, 312, 316, 320, 313, 317, 321; 9-11 fill 323,
            ' 325, 327; 12-17 fill 314, 318, 322, 324, 326, 328.
            Me.txtTarifaAlta_311.Text = Format(CSng(TarTotalAlta(0)), sFormato)
            Me.txtTarifaAlta_315.Text = Format(CSng(TarTotalAlta(1)), sFormato)
            Me.txtTarifaAlta_319.Text = Format(CSng(TarTotalAlta(2)), sFormato)
            Me.txtTarifaAlta_312.Text = Format(CSng(TarTotalAlta(3)), sFormato)
            Me.txtTarifaAlta_316.Text = Format(CSng(TarTotalAlta(4)), sFormato)
            Me.txtTarifaAlta_320.Text = Format(CSng(TarTotalAlta(5)), sFormato)
            Me.txtTarifaAlta_313.Text = Format(CSng(TarTotalAlta(6)), sFormato)
            Me.txtTarifaAlta_317.Text = Format(CSng(TarTotalAlta(7)), sFormato)
            Me.txtTarifaAlta_321.Text = Format(CSng(TarTotalAlta(8)), sFormato)
            Me.txtTarifaAlta_323.Text = Format(CSng(TarTotalAlta(9)), sFormato)
            Me.txtTarifaAlta_325.Text = Format(CSng(TarTotalAlta(10)), sFormato)
            Me.txtTarifaAlta_327.Text = Format(CSng(TarTotalAlta(11)), sFormato)
            Me.txtTarifaAlta_314.Text = Format(CSng(TarTotalAlta(12)), sFormato)
            Me.txtTarifaAlta_318.Text = Format(CSng(TarTotalAlta(13)), sFormato)
            Me.txtTarifaAlta_322.Text = Format(CSng(TarTotalAlta(14)), sFormato)
            Me.txtTarifaAlta_324.Text = Format(CSng(TarTotalAlta(15)), sFormato)
            Me.txtTarifaAlta_326.Text = Format(CSng(TarTotalAlta(16)), sFormato)
            Me.txtTarifaAlta_328.Text = Format(CSng(TarTotalAlta(17)), sFormato)

            Me.txtReactiva_311.Text = Format(CSng(TarTotalReactiva(0)), sFormato)
            Me.txtReactiva_312.Text = Format(CSng(TarTotalReactiva(1)), sFormato)
            Me.txtReactiva_313.Text = Format(CSng(TarTotalReactiva(2)), sFormato)
            Me.txtReactiva_314.Text = Format(CSng(TarTotalReactiva(3)), sFormato)

            Me.txtDatos_3.Text = aTextoAuxi(5)
        End If
    End Sub
    ''' <summary>
    ''' Draws the form as one picture at the page's top-left corner; HasMorePages stays False, so
    ''' each print run gives a single page.
    ''' </summary>
    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As Drawing.Printing.PrintPageEventArgs)
        e.Graphics.DrawImage(braraZo.funVarios.FormToImagen(Me), 0, 0)
    End Sub
    ''' <summary>
    ''' Closing through the window frame or Close prompts only when modificado is set: Cancel stops
    ''' the close, Yes saves first, No closes without saving.
    ''' </summary>
    Private Sub frmTarifas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim result As DialogResult
        If modificado = True Then
            result = MessageBox.Show("¿Desea guardar los cambios antes de cerrar?", "Atención", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            If result = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf result = Windows.Forms.DialogResult.No Then
            ElseIf result = Windows.Forms.DialogResult.Yes Then
                GrabaCadena()
                modificado = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Baja boxes 321 and 323 are hidden before loading but are still filled and saved. The value
    ''' from leeArchiTarifas picks the layout in iniFormu, and 0 makes it do nothing.
    ''' </summary>
    Private Sub frmTarifas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.txtTarifaBaja_321.Visible = False
        Me.txtTarifaBaja_323.Visible = False
        Dim nTarifa As Integer = leeArchiTarifas(_archivoTarifas)
        iniFormu(nTarifa)
    End Sub
    ''' <summary>
    ''' Saves to the current file without asking.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As System.EventArgs) Handles ToolStripButton1.Click
        'guardar tarifas
        GrabaCadena()
        modificado = False
    End Sub
    ''' <summary>
    ''' Shows a preview of the form picture through ctlVistaPrevia; pages are produced by the
    ''' OnPrintPage callback hooked below.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As System.EventArgs) Handles ToolStripButton2.Click
        'imprimir tarifas
        Dim documento As Drawing.Printing.PrintDocument
        Dim miVista As braraZo.ctlVistaPrevia
        Dim resultado As System.Windows.Forms.DialogResult

        documento = New Drawing.Printing.PrintDocument()
        documento.DocumentName = "Documento Tarifas"
        ' The printer comes from the shared clsSetupImpresion settings.
        documento.PrinterSettings = funGene.clsSetupImpresion.PrinterSettings
        AddHandler documento.PrintPage, AddressOf OnPrintPage
        ' On the first preview PageSettingsImagen is still Nothing.
        miVista = New braraZo.ctlVistaPrevia(PageSettingsImagen, False)
        miVista.Document = documento
        resultado = miVista.ShowDialog(Me)
        ' Page setup is kept only when the dialog ends with OK; any other result keeps the
        ' previous one.
        If resultado = Windows.Forms.DialogResult.OK Then
            PageSettingsImagen = miVista.miPageSettings
        End If
        miVista.Dispose()
        documento.Dispose()
    End Sub
    ''' <summary>
    ''' Cancel keeps the form open; No and Yes both clear modificado before disposal, Yes after
    ''' saving.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As System.EventArgs) Handles ToolStripButton3.Click
        'cerrar
        Dim result As DialogResult
        If modificado = True Then
            result = MessageBox.Show("¿Desea guardar los cambios antes de cerrar?", "Atención", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            If result = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            ElseIf result = Windows.Forms.DialogResult.No Then
                modificado = False
            ElseIf result = Windows.Forms.DialogResult.Yes Then
                GrabaCadena()
                modificado = False
            End If
        End If
        ' Disposing makes IsDisposed true, so the next Instance call builds a new form.
        Me.Dispose()
    End Sub
    Private Sub ToolStripButton4_Click(sender As Object, e As System.EventArgs) Handles ToolStripButton4.Click
        'ayuda
        RaiseEvent MuestraAyuda(1)
    End Sub

    ''' <summary>
    ''' Offers to save pending edits, then lets the user pick a file and reloads the boxes from it;
    ''' a No answer leaves modificado as it was.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton5.Click
        'Open
        Dim nombreFiltro As String = funDeclara.APLI_IXSAVEL_FILTROTARIFA
        Dim tituloDialogo As String = funGene.funDeclara.APLI_GENE_ITEM_ABRIR & " " & funDeclara.APLI_IXSAVEL_TARIFA & "..."
        Dim alArchivo As New ArrayList
        Dim elArchivo As New funGene.clsArchivo

        If modificado = True Then
            Dim result As DialogResult = MessageBox.Show("¿Desea guardar los cambios antes de cambiar de fichero?", "Atención", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            If result = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            ElseIf result = Windows.Forms.DialogResult.No Then
            ElseIf result = Windows.Forms.DialogResult.Yes Then
                GrabaCadena()
                modificado = False
            End If
        End If

        Dim DirDefault As String

        ' buscaDir returning "" is taken as a missing folder; that or an empty path falls back to
        ' dirActual. buscaDir runs first even when the path is empty.
        If funGene.funGene.buscaDir(_archivoTarifas.PathArchivo, FileAttribute.Directory) = "" OrElse _archivoTarifas.PathArchivo = "" Then
            DirDefault = funGene.funGene.dirActual()
        Else
            DirDefault = _archivoTarifas.PathArchivo
        End If
        'el archivo contiene la ruta completa, la misma que tiene el archivo origen
        alArchivo = funGene.funGene.buscaArchivo(True, tituloDialogo, DirDefault, "", "act", nombreFiltro, 0, False)
        ' Only the first element of the returned list is used.
        elArchivo = alArchivo(0)
        ' An empty NombreCompleto is treated as a cancelled dialog and leaves the current file and
        ' boxes unchanged.
        If Not elArchivo.NombreCompleto = "" Then
            _archivoTarifas = elArchivo.clonaClase
            ' Reloads the same way as Load, so the new file's version picks the layout; listeners
            ' hear of the change only after the boxes are filled.
            Dim nTar As Integer = leeArchiTarifas(_archivoTarifas)
            iniFormu(nTar)
            RaiseEvent CambiaFicheroTarifas(_archivoTarifas)
        End If
    End Sub
    ''' <summary>
    ''' Asks for a target file, switches the form to it and writes the current boxes there.
    ''' </summary>
    Private Sub ToolStripButton6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton6.Click
        'Save As
        Dim nombreFiltro As String = funDeclara.APLI_IXSAVEL_FILTROTARIFA
        Dim DirTexto As String
        Dim NombreAr As String
        Dim ExtensionAr As String
        ' Static keeps the last folder between clicks on this form; it starts as "" and then falls
        ' back to dirActual.
        Static _Dir As String = ""

        ' The current directory read here is put back by ChDir at the end.
        DirTexto = funGene.funGene.dirActual
        Dim alArchivoBueno As New funGene.clsArchivo
        If funGene.funGene.buscaDir(_archivoTarifas.PathArchivo, FileAttribute.Directory) = "" OrElse _archivoTarifas.PathArchivo = "" Then
            If _Dir = "" Then
                _Dir = funGene.funGene.dirActual
            End If
            ' Without a valid current folder the dialog proposes "Precios3.act"; otherwise it
            ' proposes the current file's folder, name and extension.
            NombreAr = "Precios3.act"
            ExtensionAr = "act"
        Else
            _Dir = _archivoTarifas.PathArchivo
            NombreAr = _archivoTarifas.NombreArchivo
            ExtensionAr = _archivoTarifas.ExtensionArchivo
        End If

        ' The returned list is indexed directly at (0); an empty NombreCompleto again means the
        ' dialog was cancelled.
        alArchivoBueno = funGene.funGene.buscaArchivo(False, funGene.funDeclara.APLI_GENE_ITEM_GUARDAR & " " & funDeclara.APLI_IXSAVEL_TARIFA & " " & _
                                                    funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_COMO & "...", _Dir, NombreAr, ExtensionAr, nombreFiltro, 1, False)(0)

        If alArchivoBueno.NombreCompleto <> "" Then
            ' The swap must come before GrabaCadena, which writes to whatever _archivoTarifas
            ' names.
            Me._archivoTarifas = alArchivoBueno.clonaClase

            GrabaCadena()
            modificado = False

            ' The next Save As starts from this folder unless the current file's path is valid,
            ' which takes precedence above.
            _Dir = alArchivoBueno.PathArchivo
            lblArchivo.Text = _archivoTarifas.NombreCompleto
            RaiseEvent CambiaFicheroTarifas(_archivoTarifas)
        End If

        ' Runs whether or not the user saved, restoring the directory read at the start.
        ChDir(DirTexto)

    End Sub
    ''' <summary>
    ''' Close raises FormClosing, so the save prompt there applies.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' limitaTeclas returns the arguments it filtered with Solo_numeros_decimal; Enter is swallowed
    ''' and replaced by Tab so focus moves to the next box.
    ''' </summary>
    Private Sub txtReactiva_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtReactiva_311.KeyPress, txtReactiva_312.KeyPress, txtReactiva_313.KeyPress, txtReactiva_314.KeyPress
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
        ' Digit keys mark the form modified here. Other edits by the user are caught in
        ' txtTarifas_TextChanged.
        If IsNumeric(e.KeyChar) = True Then modificado = True
    End Sub
    Private Sub txtTarifas_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtReactiva_311.TextChanged, txtReactiva_312.TextChanged, txtReactiva_313.TextChanged, txtReactiva_314.TextChanged, txtTarifaAlta_311.TextChanged, txtTarifaAlta_312.TextChanged, txtTarifaAlta_313.TextChanged, txtTarifaAlta_314.TextChanged, txtTarifaAlta_315.TextChanged, txtTarifaAlta_316.TextChanged, txtTarifaAlta_317.TextChanged, txtTarifaAlta_318.TextChanged, txtTarifaAlta_319.TextChanged, txtTarifaAlta_320.TextChanged, txtTarifaAlta_321.TextChanged, txtTarifaAlta_322.TextChanged, txtTarifaAlta_323.TextChanged, txtTarifaAlta_324.TextChanged, txtTarifaAlta_325.TextChanged, txtTarifaAlta_326.TextChanged, txtTarifaAlta_327.TextChanged, txtTarifaAlta_328.TextChanged, txtTarifaBaja_311.TextChanged, txtTarifaBaja_312.TextChanged, txtTarifaBaja_313.TextChanged, txtTarifaBaja_314.TextChanged, txtTarifaBaja_315.TextChanged, txtTarifaBaja_316.TextChanged, txtTarifaBaja_317.TextChanged, txtTarifaBaja_318.TextChanged, txtTarifaBaja_319.TextChanged, txtTarifaBaja_320.TextChanged, txtTarifaBaja_321.TextChanged, txtTarifaBaja_322.TextChanged, txtTarifaBaja_323.TextChanged, txtTarifaBaja_324.TextChanged, txtTarifaBaja_325.TextChanged, txtTarifaBaja_326.TextChanged, txtTarifaBaja_327.TextChanged, txtTarifaBaja_328.TextChanged
        ' Modified is set only by user edits, so text filled in by code is not counted. It is
        ' cleared here, as Mono keeps it set when the code fills the box afterwards.
        If CType(sender, System.Windows.Forms.TextBox).Modified Then
            modificado = True
            CType(sender, System.Windows.Forms.TextBox).Modified = False
        End If
    End Sub
    Private Sub txtReactiva_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtReactiva_311.LostFocus, txtReactiva_312.LostFocus, txtReactiva_313.LostFocus, txtReactiva_314.LostFocus
        Dim Valor As Double
        ' Implicit conversion uses the current culture. Empty or non-numeric text is left as it is.
        ' In a comma-decimal culture, "1234,5" becomes "1.234,500000".
        If Not IsNumeric(CType(sender, System.Windows.Forms.TextBox).Text) Then Exit Sub
        Valor = CType(sender, System.Windows.Forms.TextBox).Text
        CType(sender, System.Windows.Forms.TextBox).Text = Format(Valor, sFormato)
    End Sub

    ''' <summary>
    ''' Same filtering and Enter-to-Tab behaviour as the reactive handler, and digits mark the form
    ''' modified.
    ''' </summary>
    Private Sub txtTarifaAlta_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTarifaAlta_311.KeyPress, txtTarifaAlta_312.KeyPress, txtTarifaAlta_313.KeyPress, txtTarifaAlta_314.KeyPress, txtTarifaAlta_315.KeyPress, txtTarifaAlta_316.KeyPress, txtTarifaAlta_317.KeyPress, txtTarifaAlta_318.KeyPress, txtTarifaAlta_319.KeyPress, txtTarifaAlta_320.KeyPress, txtTarifaAlta_321.KeyPress, txtTarifaAlta_322.KeyPress, txtTarifaAlta_323.KeyPress, txtTarifaAlta_324.KeyPress, txtTarifaAlta_325.KeyPress, txtTarifaAlta_326.KeyPress, txtTarifaAlta_327.KeyPress, txtTarifaAlta_328.KeyPress
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
        If IsNumeric(e.KeyChar) = True Then modificado = True
    End Sub
    ''' <summary>
    ''' Same reformatting as the reactive boxes; setting Text from code leaves Modified false, so
    ''' reformatting alone does not set modificado.
    ''' </summary>
    Private Sub txtTarifaAlta_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtTarifaAlta_311.LostFocus, txtTarifaAlta_312.LostFocus, txtTarifaAlta_313.LostFocus, txtTarifaAlta_314.LostFocus, txtTarifaAlta_315.LostFocus, txtTarifaAlta_316.LostFocus, txtTarifaAlta_317.LostFocus, txtTarifaAlta_318.LostFocus, txtTarifaAlta_319.LostFocus, txtTarifaAlta_320.LostFocus, txtTarifaAlta_321.LostFocus, txtTarifaAlta_322.LostFocus, txtTarifaAlta_323.LostFocus, txtTarifaAlta_324.LostFocus, txtTarifaAlta_325.LostFocus, txtTarifaAlta_326.LostFocus, txtTarifaAlta_327.LostFocus, txtTarifaAlta_328.LostFocus
        Dim Valor As Double
        If Not IsNumeric(CType(sender, System.Windows.Forms.TextBox).Text) Then Exit Sub
        Valor = CType(sender, System.Windows.Forms.TextBox).Text
        CType(sender, System.Windows.Forms.TextBox).Text = Format(Valor, sFormato)
    End Sub

    Private Sub txtTarifaBaja_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTarifaBaja_311.KeyPress, txtTarifaBaja_312.KeyPress, txtTarifaBaja_313.KeyPress, txtTarifaBaja_314.KeyPress, txtTarifaBaja_315.KeyPress, txtTarifaBaja_316.KeyPress, txtTarifaBaja_317.KeyPress, txtTarifaBaja_318.KeyPress, txtTarifaBaja_319.KeyPress, txtTarifaBaja_320.KeyPress, txtTarifaBaja_321.KeyPress, txtTarifaBaja_322.KeyPress, txtTarifaBaja_323.KeyPress, txtTarifaBaja_324.KeyPress, txtTarifaBaja_325.KeyPress, txtTarifaBaja_326.KeyPress, txtTarifaBaja_327.KeyPress, txtTarifaBaja_328.KeyPress
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
        If IsNumeric(e.KeyChar) = True Then modificado = True
    End Sub
    ''' <summary>
    ''' Same reformatting for Baja boxes, including the hidden 321 and 323 if they ever take focus.
    ''' </summary>
    Private Sub txtTarifaBaja_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtTarifaBaja_311.LostFocus, txtTarifaBaja_312.LostFocus, txtTarifaBaja_313.LostFocus, txtTarifaBaja_314.LostFocus, txtTarifaBaja_315.LostFocus, txtTarifaBaja_316.LostFocus, txtTarifaBaja_317.LostFocus, txtTarifaBaja_318.LostFocus, txtTarifaBaja_319.LostFocus, txtTarifaBaja_320.LostFocus, txtTarifaBaja_321.LostFocus, txtTarifaBaja_322.LostFocus, txtTarifaBaja_323.LostFocus, txtTarifaBaja_324.LostFocus, txtTarifaBaja_325.LostFocus, txtTarifaBaja_326.LostFocus, txtTarifaBaja_327.LostFocus, txtTarifaBaja_328.LostFocus
        Dim Valor As Double
        If Not IsNumeric(CType(sender, System.Windows.Forms.TextBox).Text) Then Exit Sub
        Valor = CType(sender, System.Windows.Forms.TextBox).Text
        CType(sender, System.Windows.Forms.TextBox).Text = Format(Valor, sFormato)
    End Sub
    ''' <summary>
    ''' Any character key in the two text fields, Backspace included, marks the form modified, even
    ''' when the text ends up unchanged.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_0.KeyPress, txtDatos_3.KeyPress
        modificado = True
    End Sub
End Class
