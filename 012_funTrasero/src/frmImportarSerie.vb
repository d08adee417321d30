Imports System.IO
Imports funGene.funGene
Imports funGene.clsArchivo
Imports funGene.funDeclara
Imports funGene.funMisce
Imports funGDI.funRelleno.tipoGradiente

Imports funSuiteCH.Base.Serie.Series.Funciones
Imports funTrasero.funTrasero

Public Class frmImportarSerie
    Inherits braraZo.ctlFormRelleno

    Private bMeMeto As Boolean
    ''' <summary>
    ''' Left False until a button decides to close, so FormClosing can tell a close started from
    ''' outside the buttons and send it through the cancel logic instead.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' While True, FormClosing cancels any close; set when saving fails or the user answers Cancel
    ''' to the unsaved-changes prompt, and reset at the start of each button click.
    ''' </summary>
    Private bOtraVezNo As Boolean = False
    ''' <summary>
    ''' Controls whether cancelling asks about unsaved changes; cleared by iniFormu.
    ''' </summary>
    Private bHayCambios As Boolean

    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            btnAceptar_1.Text = "&" + APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" + APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(btnAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(btnAceptar_0, APLI_GENE_ITEM_CANCELAR)

            ' The UI culture is switched before the lookup so GetString returns the title for
            ' sIdioma; an invalid culture name or a failed lookup ends in the Catch.
            Dim Resources As New Resources.ResourceManager(GetType(frmImportarSerie))
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)
            Me.Text = Resources.GetString("titulo")
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    'debe devolver true para que se pueda activar aceptar
    Public Function DaButi() As Boolean
        ' Always enables the accept button and returns True, so the save branch of
        ' btnAceptar_Click never reaches its failure path.
        Dim bOk As Boolean = True
        btnAceptar_1.Enabled = bOk
        Return bOk
    End Function

    Private Sub iniFormu()
        'de salida
        txtBuscar_0.ReadOnly = True
        ' Both boxes are filled only by the browse buttons, so typing is blocked and the info
        ' colour marks them as output.
        txtBuscar_0.BackColor = Drawing.SystemColors.Info

        'de salida
        txtBuscar_1.ReadOnly = True
        txtBuscar_1.BackColor = Drawing.SystemColors.Info

        bHayCambios = False
    End Sub

    Private Sub btnAcc_1_Click(sender As Object, e As EventArgs) Handles btnAcc_1.Click
        ' Runs only when the folder and file are both found and a name is given; And does not
        ' short-circuit, so all three checks run even when an earlier one fails.
        If buscaDir(txtBuscar_0.Text, FileAttribute.Directory) <> "" And buscaDir(txtBuscar_1.Text, FileAttribute.Normal) <> "" And txtDatos_2.Text.Trim <> "" Then
            Dim Fic As funGene.clsArchivo
            Dim Serie As New clsSerieDatosTempo
            With Serie
                ' The series is fixed as daily level data with interval 1 in cm; the import
                ' routine fills in the values from the file.
                .TipoSerieTemporal = Tipo_Serie_Temporal.Nivel
                .TratamientoTemporal = Tratamiento_Temporal.diario
                .Intervalo = 1
                .FormatoFecha = formatoFecha(.TratamientoTemporal)
                .Unidades = "cm"
                .Nombre = txtDatos_2.Text.Trim
            End With
            Fic = New funGene.clsArchivo(txtBuscar_1.Text)
            If importaSerieDesdeASCII_Tipo1(Fic, Serie) Then
                ' Nothing is written when the import returns False. The path is folder plus name
                ' plus extension and relies on the trailing backslash from cmdBuscar_0_Click, e.g.
                ' C:\Datos\ and rio give C:\Datos\rio.s_xml.
                Fic.NombreCompleto = txtBuscar_0.Text & txtDatos_2.Text.Trim & ".s_xml"
                Serie.ficheroEscribe(Fic)
            End If
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar_0.Click, btnAceptar_1.Click
        Dim iBot As Integer
        Dim bGrabarOk As Boolean

        ' The index is taken from the control name; 1 is handled as accept and any other value as
        ' cancel.
        iBot = getIndex(CType(sender, Button).Name)

        bGrabarOk = True
        bOtraVezNo = False

        If iBot = 1 Then
            'si el boton pulsado es el de aceptar/salvar
            bGrabarOk = DaButi()
            If (bGrabarOk) Then
                ' bCerrarForm is set before DialogResult, so the FormClosing that follows lets the
                ' close go through instead of re-entering this routine.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                bOtraVezNo = True
                'no se ha podido salvar
                Exit Sub
            End If
        Else
            If (bHayCambios) Then
                ' Yes re-runs this handler as accept, Cancel keeps the form open through
                ' bOtraVezNo, and No falls through to close without saving.
                Dim ans As System.Windows.Forms.DialogResult = MessageBox.Show(APLI_GENE_AVISO93 + "." + vbCrLf + APLI_GENE_AVISO80_1, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                If ans = Windows.Forms.DialogResult.Yes Then
                    Call btnAceptar_Click(btnAceptar_1, e)
                    Exit Sub
                ElseIf ans = Windows.Forms.DialogResult.Cancel Then
                    bOtraVezNo = True
                    Exit Sub
                End If
            End If
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        ' Hide does not raise FormClosing; the dialog result set above is what ends the modal
        ' loop.
        Me.Hide()
    End Sub

    Private Sub cmdBuscar_0_Click(sender As Object, e As EventArgs) Handles cmdBuscar_0.Click
        Dim dlgCarpeta As New FolderBrowserDialog
        Dim resultado As System.Windows.Forms.DialogResult
        Dim sCarpeta As String = txtBuscar_0.Text

        With dlgCarpeta
            .SelectedPath = sCarpeta
            resultado = .ShowDialog()
            If resultado = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ' Any other non-OK result or an empty selection leaves the box unchanged; the empty
            ' check also keeps the Substring below off an empty string.
            If Not resultado = Windows.Forms.DialogResult.OK Or .SelectedPath = "" Then
                Exit Sub
            End If
            sCarpeta = .SelectedPath
            If sCarpeta.Substring(sCarpeta.Length - 1, 1) <> "\" Then
                sCarpeta += "\"
            End If
        End With
        txtBuscar_0.Text = sCarpeta
        Call DaButi()
    End Sub

    Private Sub cmdBuscar_1_Click(sender As Object, e As EventArgs) Handles cmdBuscar_1.Click
        Dim colArchivos, colNada As ArrayList
        Dim Fic As funGene.clsArchivo
        Dim sFiltro As String
        Dim sTitulo As String = APLI_GENE_ITEM_SELECCIONAR + "..."
        ' Static, so the last folder is kept per form instance between clicks; the first use
        ' starts from dirActual.
        Static sDirAnterior As String = ""

        colArchivos = New ArrayList
        Fic = New funGene.clsArchivo
        colNada = Nothing
        If sDirAnterior = "" Then
            sDirAnterior = dirActual()
        End If
        sFiltro = "Ficheros ASCII (*.txt)|*.txt"
        colArchivos = buscaArchivo(True, sTitulo, sDirAnterior, "", "", sFiltro, 0, False)
        ' Only the first entry of the returned list is read; an empty NombreCompleto is treated as
        ' no selection and keeps the previous box text.
        Fic = CType(colArchivos(0), funGene.clsArchivo)
        If Fic.NombreCompleto <> "" Then
            txtBuscar_1.Text = Fic.NombreCompleto
            sDirAnterior = Fic.PathArchivo()
        End If
        Call DaButi()
    End Sub

    Private Sub frmHerramientas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A pending refusal blocks the close; otherwise a close not started by the buttons runs
        ' the cancel path, which may prompt, and this close event is cancelled.
        If bOtraVezNo Then
            e.Cancel = True
        Else
            If Not bCerrarForm Then
                'si se cierra por el sistema, ejecuta el boton Aceptar pero la rutina lo cancela
                Call btnAceptar_Click(btnAceptar_0, New EventArgs)
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmHerramientas_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Created before Establecer_Idioma, which sets tooltips on it.
        elToolTip = New ToolTip
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        With Me
            ' Centres on the primary screen with integer division, and BoundsSpecified.Location
            ' makes the zero width and height ignored; a 600-pixel form on a 1920-pixel screen
            ' gets X = 660.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        End With

        iniFormu()
        bMeMeto = True

        Call DaButi()
    End Sub

End Class
