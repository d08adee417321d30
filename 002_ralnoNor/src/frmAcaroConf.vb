' A modal dialog that collects three inputs: a database file, checked by reading its INFO table;
' an elevation-model file; and a folder of .txt files. Each browse button fills its text box,
' validates the entry at once and records the result in bOK. The accept button validates only the
' entries not yet marked and closes with OK once all three pass. Accepted values are written to
' the objects received in the constructor and to sMDE25. Closing is refused unless a button has
' set bCerrarForm first.
Imports funGene.funGene
Imports funGene.funFechas
Imports brimeTec.funCapas
Imports funGDI.funRelleno
Imports funGene.funADO
Imports braraZo.braraZo
Imports brimeTec.funSeting
Imports funGene.funMisce
Imports brimeTec.funDeclara
Public Class frmAcaroConf
    Inherits braraZo.ctlFormRelleno

    Private oArchivo As funGene.clsArchivo
    Private oArchivo2 As funGene.clsArchivo
    Private bRestoreDirectory As Boolean
    ''' <summary>
    ''' One flag per input, indices 0 to 2; True means the entry already passed DaButi and is
    ''' skipped on accept.
    ''' </summary>
    Private bOK(2) As Boolean
    ''' <summary>
    ''' Read by the Closing handler; while False, every close attempt is cancelled.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private bTodoOK As Boolean = False

    ''' <summary>
    ''' Validates entry Index and stores its value on success. On failure it returns False and
    ''' leaves the stored value unchanged. An index other than 0 to 2 falls through and returns
    ''' True.
    ''' </summary>
    Private Function DaButi(ByVal Index As Integer) As Boolean

        DaButi = False

        Select Case Index
            Case 0
                Dim scmd As String
                Dim sCampos As String = "[CODIGO],[C_ACU],[SECTOR],[PIEZOMETRO_HOJA],[PIEZOMETRO_OCT],[PIEZOMETRO_TOMA],[NPL],[RESERVA_MAX],[TABLA_LLENADO],[ARCHIVO_PIEZO]"

                ' Only the first row of the listed columns is read; a Nothing result is treated as
                ' a database of the wrong kind.
                scmd = "SELECT TOP 1 " & sCampos & " FROM INFO "
                Dim mrc As DataTable = funGene.funADO.SacaTabla(scmd, txtBuscar_0.Text, 0, "")
                If mrc Is Nothing Then
                    MsgBox("La base de datos " & txtBuscar_0.Text & " no es correcta.")
                    Exit Function
                End If
                Dim ostmp As New funGene.clsArchivo(txtBuscar_0.Text, "", "", "")
                oArchivo.NombreCompleto = ostmp.NombreCompleto
            Case 1
                Dim ostmp As New funGene.clsArchivo(txtBuscar_1.Text.Trim, "", "", "")
                ' The check and any message for the elevation file are left to DaButiAux.
                If Not brimeTec.funMDT.DaButiAux(ostmp, "El archivo MDT 1:25.000 con los datos de elevaciones") Then Exit Function
                sMDE25 = ostmp.NombreCompleto
            Case 2
                Dim ssDiaria() As String
                ' A missing folder or one without any .txt file fails with no message shown.
                If Not IO.Directory.Exists(txtBuscar_2.Text) Then Exit Function
                ssDiaria = IO.Directory.GetFiles(txtBuscar_2.Text, "*.txt")
                If ssDiaria.Count <= 0 Then Exit Function
                oArchivo2.NombreCompleto = txtBuscar_2.Text
        End Select

        DaButi = True

    End Function

    ''' <summary>
    ''' Works as the cancel button: it sets the flag so Closing lets the form close, and returns
    ''' Cancel.
    ''' </summary>
    Private Sub BAceptar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click

        bCerrarForm = True
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BAceptar_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click

        Dim Cursor As System.Windows.Forms.Cursor
        Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim I As Integer
        ' OrElse skips DaButi for entries already marked. With bOK = {False, True, False},
        ' DaButi(0) and DaButi(2) run and index 1 is skipped. The first failure ends the loop and
        ' the form stays open.
        For I = 0 To UBound(bOK)
            bTodoOK = (bOK(I) OrElse DaButi(I))
            If Not bTodoOK Then Exit For
        Next I

        System.Windows.Forms.Cursor.Current = Cursor

        If bTodoOK Then
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub cmdBuscar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuscar_0.Click, cmdBuscar_1.Click, cmdBuscar_2.Click
        Dim scmd As String
        ' Seeded from sMDE25 so the elevation browse starts in that file's folder.
        Dim oAr As New funGene.clsArchivo(sMDE25, "", "", "")
        Dim Index As Integer
        Dim cmdBuscar As System.Windows.Forms.Button = CType(eventSender, System.Windows.Forms.Button)

        ' The button's name gives the index that selects the matching text box and bOK slot.
        Index = getIndex(cmdBuscar.Name)

        Select Case Index
            Case 0
                scmd = oArchivo.Filtro
                ' Only the first element returned by buscaArchivo is used.
                oAr = CType(buscaArchivo(True, oArchivo, "Selección de archivos...", scmd, 0, False)(0), funGene.clsArchivo)
                txtBuscar_0.Text = oAr.NombreCompleto
                If DaButi(0) Then
                    bOK(0) = True
                Else
                    ' A failed entry is cleared so its path is not left on display.
                    txtBuscar_0.Text = ""
                    bOK(0) = False
                End If
            Case 1
                scmd = strMDT
                oAr.Filtro = scmd
                oAr = CType(buscaArchivo(True, "Selección de archivo MDT...", oAr.PathArchivo, "", "bin", scmd, 0, False)(0), funGene.clsArchivo)
                txtBuscar_1.Text = oAr.NombreCompleto
                If DaButi(1) Then
                    bOK(1) = True
                Else
                    bOK(1) = False
                    txtBuscar_1.Text = ""
                End If
            Case 2
                Dim ruta As String
                Dim Dialog As System.Windows.Forms.FolderBrowserDialog
                Dim resultado As System.Windows.Forms.DialogResult
                ruta = oArchivo2.PathBarra

                Dialog = New System.Windows.Forms.FolderBrowserDialog
                With Dialog
                    .SelectedPath = ruta
                    resultado = .ShowDialog()

                    If resultado = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    If Not resultado = Windows.Forms.DialogResult.OK Or .SelectedPath = "" Then Exit Sub

                    ruta = .SelectedPath
                    ' Adds a trailing backslash, so "C:\datos" becomes "C:\datos\".
                    If ruta.Substring(ruta.Length - 1, 1) <> "\" Then ruta = ruta + "\"
                End With

                txtBuscar_2.Text = ruta
                If DaButi(2) Then
                    bOK(2) = True
                Else
                    bOK(2) = False
                    txtBuscar_2.Text = ""
                End If

        End Select
    End Sub

    Private Sub frmAcaroConf_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Blocks the window's close box and any other close until a button sets bCerrarForm.
        e.Cancel = Not bCerrarForm
    End Sub

    Private Sub frmAcaroConf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter triggers the same validation as the accept button.
        If e.KeyCode = Windows.Forms.Keys.Return Then BAceptar_1_Click(sender, e)
    End Sub

    Private Sub frmAcaroConf_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Centres the form on the primary screen with integer division; for example, a 1920-wide
        ' screen and a 400-wide form give x = 760.
        Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, Windows.Forms.BoundsSpecified.Location)

        ' The elevation row is hidden and pre-marked valid, so accept never validates index 1.
        lblDatos_1.Visible = False
        txtBuscar_1.Visible = False
        cmdBuscar_1.Visible = False
        bOK(1) = True
        txtBuscar_0.Text = oArchivo.NombreCompleto
        txtBuscar_1.Text = sMDE25
        txtBuscar_2.Text = oArchivo2.NombreCompleto
        ' The database and folder entries start unmarked, so prefilled paths are still checked on
        ' accept.
        bOK(0) = False
        bOK(2) = False
    End Sub
    ''' <summary>
    ''' Keeps the two objects that DaButi later writes the chosen paths into.
    ''' </summary>
    Public Sub New(ByRef oCadena As funGene.clsArchivo, ByRef oCadena2 As funGene.clsArchivo, ByVal RestoreDirectory As Boolean)
        MyBase.New()

        oArchivo = oCadena
        oArchivo2 = oCadena2
        bRestoreDirectory = RestoreDirectory

        InitializeComponent()
    End Sub
End Class
